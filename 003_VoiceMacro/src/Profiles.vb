' Edits a working set of macro profiles in a form. A combo box picks the profile, a grid lists its
' macros, and toolbar buttons add, edit, delete, reorder, copy, paste or mark a macro for
' auto-activation. Every edit lands in CurrentProfiles; btnSave deep-copies that array into
' Main._Profiles and calls Main.SaveData, while Cancel only closes. The cbProfiles position and
' CurrentProfileIndex are kept equal, and grid row i stands for Commands(i) of that profile, so a
' handler that changes one side must change the other at the same index. GetShortCutDesc and
' GetMacroActionDesc build the grid texts, and single profiles can be exported to and imported
' from XML files.
Imports System.IO
Imports System.Xml.Serialization

Public Class Profiles
    ''' <summary>
    ''' Working copy edited by this form. It starts as an empty array rather than Nothing, so Length
    ''' checks such as those in btnSave_Click and btnImport_Click work before any profile exists.
    ''' </summary>
    Public CurrentProfiles As Main.VoiceMacroProfile() = {}
    ''' <summary>
    ''' Index of the shown profile in CurrentProfiles. cbProfiles_SelectedIndexChanged keeps it
    ''' equal to the combo's selection, and most handlers index CurrentProfiles with it without a
    ''' range check.
    ''' </summary>
    Public CurrentProfileIndex As Integer

    ''' <summary>
    ''' Command held by Copy for Paste. It lives on the form, so it survives a profile switch and
    ''' can be pasted into a different profile.
    ''' </summary>
    Private CopiedCommand As Main.Commands


    Private Sub btnAddProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddProfile.Click
        ' The shared AddProfile dialog is told that it creates a profile rather than edits one;
        ' the flag must be set before ShowDialog reads it.
        AddProfile.AddNew = True
        ' ShowDialog(Me) makes this form the owner and blocks until the dialog closes.
        AddProfile.ShowDialog(Me)
    End Sub

    Private Sub btnEditProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditProfile.Click, lblTargetWindow.Click
        AddProfile.AddNew = False
        ' Editing pre-fills the dialog with the current profile's name. Clicking the target window
        ' label opens the same dialog.
        AddProfile.txtProfileName.Text = CurrentProfiles(CurrentProfileIndex).ProfileName
        AddProfile.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Commits the working copy. The selected profile index, every profile and every command go to
    ''' Main, and the window geometry goes into Main._AppConfig. Main.SaveData then runs and the
    ''' form closes.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        ' Main records which profile was on screen. The value is read from the combo rather than
        ' from CurrentProfileIndex, and the two are kept equal.
        Main.CurrentProfileIndex = Me.cbProfiles.SelectedIndex

        If CurrentProfiles.Length > 0 Then
            ' ReDim gives Main._Profiles a new array of the same length; with 3 working profiles
            ' its upper bound is 2.
            ReDim Main._Profiles(CurrentProfiles.Length - 1)

            For i As Integer = 0 To CurrentProfiles.Length - 1
                ' Each profile is cloned first, and its commands are then handled separately
                ' below.
                Main._Profiles(i) = CurrentProfiles(i).Deepclone
                If CurrentProfiles(i).Commands IsNot Nothing Then
                    ' The clone's Commands gets a freshly allocated array, which is then filled
                    ' with a separate Deepclone of each command. The saved profile therefore does
                    ' not hold the working copy's command array.
                    ReDim Main._Profiles(i).Commands(CurrentProfiles(i).Commands.Length - 1)
                    For j As Integer = 0 To CurrentProfiles(i).Commands.Length - 1
                        Main._Profiles(i).Commands(j) = CurrentProfiles(i).Commands(j).Deepclone
                    Next
                End If
            Next
        Else
            ' With no profiles left, Main._Profiles becomes Nothing, not an empty array.
            Main._Profiles = Nothing
        End If

        ' The geometry is stored before SaveData so that it is written together with the profiles.
        ' Profiles_VisibleChanged reads it back the next time the form appears.
        Main._AppConfig.MacrosWinPos.Y = Me.Top
        Main._AppConfig.MacrosWinPos.X = Me.Left
        Main._AppConfig.MacrosWinSize.Width = Me.Width
        Main._AppConfig.MacrosWinSize.Height = Me.Height

        Main.SaveData()

        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the text for a shortcut. The parts come in this order: click count, modifier names
    ''' each followed by " + ", the key text, then mouse button names, with stray " + " separators
    ''' trimmed at the ends. onlyValues drops the "Key: " prefix; UpdateMacros passes True. Example
    ''' with onlyValues True, lCTRL and lButton: "lCTRL + " is cut to "lCTRL", gets " + " back, then
    ''' "lButton" is added, giving "lCTRL + lButton".
    ''' </summary>
    Public Function GetShortCutDesc(ByVal ShortCut As Main.ShortCut, Optional onlyValues As Boolean = False) As String
        Dim Temp As String = ""
        If Not onlyValues Then Temp = "Key: "

        ' Only 2 and 3 clicks are marked; any other count above 1 adds nothing. The marker keeps
        ' its leading space, so a double-clicked left button alone, with onlyValues True, reads "
        ' (2x) lButton".
        If ShortCut.Clicks > 1 Then
            Select Case ShortCut.Clicks
                Case 2 : Temp &= " (2x) "
                Case 3 : Temp &= " (3x) "
            End Select
        End If

        ' Modifiers are always listed in this fixed order, whatever order the user pressed them
        ' in: left Alt, left Shift, left Ctrl, left Win, AltGr, right Shift, right Ctrl, right
        ' Win.
        If ShortCut.Alt Then Temp &= "lAlt + "
        If ShortCut.lShift Then Temp &= "lShift + "
        If ShortCut.lCTRL Then Temp &= "lCTRL + "
        If ShortCut.LWin Then Temp &= "lWIN + "
        If ShortCut.ALTGR Then Temp &= "AltGr + "
        If ShortCut.rShift Then Temp &= "rShift + "
        If ShortCut.rCTRL Then Temp &= "rCTRL + "
        If ShortCut.RWin Then Temp &= "rWIN + "

        ' When there is no key but some modifiers, the trailing " + " of the last modifier is cut.
        ' The comparisons with the bare click markers stop the cut from eating into " (2x) " or "
        ' (3x) " when no modifier was added.
        If ShortCut.Key = Keys.None And Temp.Length > 3 And Temp <> " (2x) " And Temp <> " (3x) " Then
            Temp = Temp.Substring(0, Temp.Length - 3)
        ElseIf ShortCut.Key <> Keys.None Then
            ' Main.KEYCODES_TEXT is indexed by the key's value to get its display name.
            Temp &= Main.KEYCODES_TEXT(ShortCut.Key)
        End If

        ' A separator is added before the mouse buttons whenever something precedes them. If no
        ' button follows, the trim below removes it again.
        If Temp <> "" And Temp <> " (2x) " And Temp <> " (3x) " Then Temp &= " + "

        ' Mouse button names are appended one after another with no separator between them.
        If ShortCut.lButton Then Temp &= "lButton"
        If ShortCut.rButton Then Temp &= "rButton"
        If ShortCut.mButton Then Temp &= "mButton"
        If ShortCut.xButton1 Then Temp &= "xButton1"
        If ShortCut.xButton2 Then Temp &= "xButton2"

        If Temp.StartsWith(" + ") Then Temp = Temp.Substring(3)
        ' One separator is trimmed from each end. For lCTRL plus a key and no button, "lCTRL +
        ' <key> + " ends up as "lCTRL + <key>".
        If Temp.EndsWith(" + ") Then Temp = Strings.Left(Temp, Temp.Length - 3)

        ' A shortcut with nothing set yields "None". UpdateMacros relies on this exact word to
        ' mark a disabled macro and to strip "/ None".
        If Temp = "" Then Temp = "None"
        Return Temp
    End Function


    ''' <summary>
    ''' Turns one macro action into the single-line text shown in the grid, choosing the format by
    ''' MacroType. onlyValues drops the action's name and keeps its values. RotateIndex is shown
    ''' only for Rotate actions and is counted by the caller. Types that no case handles return an
    ''' empty string.
    ''' </summary>
    Public Function GetMacroActionDesc(ByVal MacroAction As Main.MacroAction, Optional onlyValues As Boolean = False, Optional RotateIndex As Integer = 0) As String
        Select Case MacroAction.MacroType
            Case Main.MacroType.Keyboard
                Dim Temp As String = ""
                If Not onlyValues Then
                    ' ClickDownUp 1 means key down and 2 means key up; any other value is shown as
                    ' a full key press.
                    If MacroAction.Keyboard.ClickDownUp = 1 Then
                        Temp = "KeyDown: "
                    ElseIf MacroAction.Keyboard.ClickDownUp = 2 Then
                        Temp = "KeyUp: "
                    Else
                        Temp = "Key: "
                    End If
                End If

                If MacroAction.Keyboard.Alt Then Temp &= "lAlt + "
                If MacroAction.Keyboard.lShift Then Temp &= "lShift + "
                If MacroAction.Keyboard.lCTRL Then Temp &= "lCTRL + "
                If MacroAction.Keyboard.LWin Then Temp &= "lWIN + "
                If MacroAction.Keyboard.ALTGR Then Temp &= "AltGr + "
                If MacroAction.Keyboard.rShift Then Temp &= "rShift + "
                If MacroAction.Keyboard.rCTRL Then Temp &= "rCTRL + "
                If MacroAction.Keyboard.RWin Then Temp &= "rWIN + "
                ' Same trimming as in GetShortCutDesc: without a key the last " + " goes,
                ' otherwise the key name is appended. Example: lShift with a key and ClickDownUp 1
                ' gives "KeyDown: lShift + " followed by the key's text.
                If MacroAction.Keyboard.Key = Keys.None And Temp.Length > 3 Then
                    Temp = Temp.Substring(0, Temp.Length - 3)
                Else
                    Temp &= Main.KEYCODES_TEXT(MacroAction.Keyboard.Key)
                End If

                Return Temp
            Case Main.MacroType.Mouse
                Dim Temp As String = ""
                If Not onlyValues Then Temp = "MouseAction "

                ' The move, click, scroll and return parts are each written with a trailing ", ",
                ' and only the last one is cut at the end. Example: a move to (100,200) relative
                ' to TopLeft plus a left click gives "MouseAction MoveTo: x100 y200 (TopLeft),
                ' Click left".
                If MacroAction.Mouse.Move Then
                    Temp &= "MoveTo: x" & MacroAction.Mouse.Position.X & " y" & MacroAction.Mouse.Position.Y

                    If MacroAction.Mouse.RelativeToWindowPos Then
                        Select Case MacroAction.Mouse.RelativePosCorner
                            ' The corner is named only for a position relative to the window; an
                            ' absolute position is followed by a plain ", ".
                            Case Main.RelativePosCorners.TopLeft : Temp &= " (TopLeft), "
                            Case Main.RelativePosCorners.TopRight : Temp &= " (TopRight), "
                            Case Main.RelativePosCorners.BtmLeft : Temp &= " (BtmLeft), "
                            Case Main.RelativePosCorners.BtmRight : Temp &= " (BtmRight), "
                            Case Main.RelativePosCorners.Center : Temp &= " (Center), "
                        End Select
                    Else
                        Temp &= ", "
                    End If
                End If

                If MacroAction.Mouse.Click Then
                    ' Each button field is -1 for a full click, 1 for down and 2 for up. Other
                    ' values add nothing, and several buttons can appear in one line.
                    If MacroAction.Mouse.lButton = -1 Then Temp &= "Click left, "
                    If MacroAction.Mouse.lButton = 1 Then Temp &= "Down left, "
                    If MacroAction.Mouse.lButton = 2 Then Temp &= "Up left, "

                    If MacroAction.Mouse.rButton = -1 Then Temp &= "Click right, "
                    If MacroAction.Mouse.rButton = 1 Then Temp &= "Down right, "
                    If MacroAction.Mouse.rButton = 2 Then Temp &= "Up right, "

                    If MacroAction.Mouse.mButton = -1 Then Temp &= "Click middle, "
                    If MacroAction.Mouse.mButton = 1 Then Temp &= "Down middle, "
                    If MacroAction.Mouse.mButton = 2 Then Temp &= "Up middle, "

                    If MacroAction.Mouse.xButton1 = -1 Then Temp &= "Click xButton1, "
                    If MacroAction.Mouse.xButton1 = 1 Then Temp &= "Down xButton1, "
                    If MacroAction.Mouse.xButton1 = 2 Then Temp &= "Up xButton1, "

                    If MacroAction.Mouse.xButton2 = -1 Then Temp &= "Click xButton2, "
                    If MacroAction.Mouse.xButton2 = 1 Then Temp &= "Down xButton2, "
                    If MacroAction.Mouse.xButton2 = 2 Then Temp &= "Up xButton2, "
                End If

                If MacroAction.Mouse.Scroll Then
                    ' The sign picks the direction and the distance is written as stored, so -3
                    ' appears as "Scroll Down -3"; a distance of zero adds nothing.
                    If MacroAction.Mouse.ScrollDistance > 0 Then
                        Temp &= "Scroll Up " & MacroAction.Mouse.ScrollDistance & ", "
                    ElseIf MacroAction.Mouse.ScrollDistance < 0 Then
                        Temp &= "Scroll Down " & MacroAction.Mouse.ScrollDistance & ", "
                    End If
                End If

                If MacroAction.Mouse.ReturnToOldLocation Then Temp &= "Return Pointer, "

                ' Only the final ", " is cut. A mouse action with no part set stays as the bare
                ' prefix.
                If Temp.EndsWith(", ") Then Temp = Temp.Substring(0, Temp.Length - 2)

                Return Temp

            Case Main.MacroType.Pause
                If Not onlyValues Then
                    ' Pause is kept in milliseconds and shown in seconds with three decimals and a
                    ' leading zero: 250 becomes 0.250 sec, using the decimal mark of the current
                    ' culture.
                    Return "Pause (" & FormatNumber(MacroAction.Pause / 1000, 3, TriState.True) & " sec)"
                Else
                    Return FormatNumber(MacroAction.Pause / 1000, 3, TriState.True) & " sec"
                End If
            Case Main.MacroType.FindWindowAndActivate
                If Not onlyValues Then
                    ' Window and process names are wrapped in double quotes in the full form and
                    ' left bare with onlyValues.
                    Return "WindowToFront """ & MacroAction.FindWindowAndActivate & """"
                Else
                    Return MacroAction.FindWindowAndActivate
                End If
            Case Main.MacroType.StartStopListen
                If Not onlyValues Then
                    ' The three StartStop types share the 0/1/2 mapping of GetStartStopToggleText
                    ' below; MinRestToggleVM uses GetMinRestToggleText in the same way.
                    Return "Listen " & GetStartStopToggleText(MacroAction.StartStopListen)
                Else
                    Return GetStartStopToggleText(MacroAction.StartStopListen)
                End If

            Case Main.MacroType.StartStopExecute
                If Not onlyValues Then
                    Return "Execute " & GetStartStopToggleText(MacroAction.StartStopExecute)
                Else
                    Return GetStartStopToggleText(MacroAction.StartStopExecute)
                End If

            Case Main.MacroType.StartStopAutoProfile
                If Not onlyValues Then
                    Return "AutoProfile " & GetStartStopToggleText(MacroAction.StartStopAutoProfile)
                Else
                    Return GetStartStopToggleText(MacroAction.StartStopAutoProfile)
                End If

            Case Main.MacroType.StartStopShortCuts
                If Not onlyValues Then
                    Return "ShortCuts " & GetStartStopToggleText(MacroAction.StartStopShortCuts)
                Else
                    Return GetStartStopToggleText(MacroAction.StartStopShortCuts)
                End If

            Case Main.MacroType.MinRestToggleVM
                If Not onlyValues Then
                    Return "VMWindow: " & GetMinRestToggleText(MacroAction.MinRestToggleVM)
                Else
                    Return GetMinRestToggleText(MacroAction.MinRestToggleVM)
                End If
            ' Actions that carry no data return fixed texts in both modes.
            Case Main.MacroType.AbortAll
                If Not onlyValues Then
                    Return "Abort all Macros"
                Else
                    Return "All Macros"
                End If
            Case Main.MacroType.CloseWindow
                If Not onlyValues Then
                    Return "Close Window """ & MacroAction.CloseWindow.WindowName & """"
                Else
                    Return MacroAction.CloseWindow.WindowName
                End If
            Case Main.MacroType.WaitForWindow
                If Not onlyValues Then
                    ' The timeout, kept in milliseconds, is shown only when AbortTimeOut is set;
                    ' 5000 reads "Timeout: 5.000 sec".
                    If MacroAction.WaitForWindow.AbortTimeOut Then
                        Return "WaitWindow """ & MacroAction.WaitForWindow.WindowName & """, Timeout: " & FormatNumber(MacroAction.WaitForWindow.Timeout / 1000, 3, TriState.True) & " sec"
                    Else
                        Return "WaitWindow """ & MacroAction.WaitForWindow.WindowName & """"
                    End If
                Else
                    If MacroAction.WaitForWindow.AbortTimeOut Then
                        Return MacroAction.WaitForWindow.WindowName & ", Timeout: " & FormatNumber(MacroAction.WaitForWindow.Timeout / 1000, 3, TriState.True) & " sec"
                    Else
                        Return MacroAction.WaitForWindow.WindowName
                    End If
                End If

            Case Main.MacroType.KillProcess
                If Not onlyValues Then
                    Return "Kill Process """ & MacroAction.KillProcess.ProcessName & """"
                Else
                    Return MacroAction.KillProcess.ProcessName
                End If
            Case Main.MacroType.SwitchToProfile
                If Not onlyValues Then
                    ' The target profile is looked up by GUID in the working copy, so a renamed
                    ' profile shows its new name even before saving.
                    Return "Switch Profile """ & GetProfileNameFromGuid(MacroAction.SwitchToProfile.ProfileGUID, CurrentProfiles) & """"
                Else
                    Return GetProfileNameFromGuid(MacroAction.SwitchToProfile.ProfileGUID, CurrentProfiles)
                End If
            Case Main.MacroType.AbortThis
                If Not onlyValues Then
                    Return "Abort this Macro"
                Else
                    Return "This Macro"
                End If
            Case Main.MacroType.RunOtherMacro
                ' Both names default to "Not found!". The profile is found by GUID first, and the
                ' macro is then searched only inside that profile, also by GUID. A missing profile
                ' leaves both defaults; a found profile with a missing macro shows only the
                ' profile name. The macro is shown by its whole RecocnitionText, unlike the grid's
                ' first column, which passes it through Modules.GetFirstString.
                Dim ProfileName As String = "Not found!"
                Dim MacroName As String = "Not found!"

                For j As Integer = 0 To CurrentProfiles.Length - 1
                    If CurrentProfiles(j).GUID = MacroAction.RunOtherMacro.ProfileGUID Then
                        ProfileName = CurrentProfiles(j).ProfileName
                        If CurrentProfiles(j).Commands IsNot Nothing Then
                            For k As Integer = 0 To CurrentProfiles(j).Commands.Length - 1
                                If CurrentProfiles(j).Commands(k).GUID = MacroAction.RunOtherMacro.MacroGUID Then
                                    MacroName = CurrentProfiles(j).Commands(k).RecocnitionText
                                    Exit For
                                End If
                            Next
                        End If
                        ' The outer loop stops at the first profile with a matching GUID, even
                        ' when its macro was not found.
                        Exit For
                    End If
                Next

                If Not onlyValues Then
                    Return "RunOtherMacro: " & ProfileName & "/" & MacroName
                Else
                    Return ProfileName & "/" & MacroName
                End If
            Case Main.MacroType.ChangeTargetWindow
                If Not onlyValues Then
                    Return "Change Target Window """ & MacroAction.ChangeTargetWindow.TargetWindow & """"
                Else
                    Return MacroAction.ChangeTargetWindow.TargetWindow
                End If
            Case Main.MacroType.ChangeWindowTitle
                If Not onlyValues Then
                    Return "Change Window Title """ & MacroAction.ChangeWindowTitle.Title & """"
                Else
                    Return MacroAction.ChangeWindowTitle.Title
                End If
            Case Main.MacroType.ResizeMoveWindow
                Dim Temp As String = ""
                If Not onlyValues Then
                    Temp = "Window: "
                End If

                Temp &= """" & MacroAction.ResizeMoveWindow.WindowTitle & """ "

                ' Resize and move are joined with ", " only when both are on. Example: title
                ' "Editor" with both gives "Window: "Editor" Resize (800x600), Move (10,20)". With
                ' neither on, only the quoted title and a space remain.
                If MacroAction.ResizeMoveWindow.Resize Then
                    Temp &= "Resize (" & MacroAction.ResizeMoveWindow.ResizeWidth & "x" & MacroAction.ResizeMoveWindow.ResizeHeight & ")"
                    If MacroAction.ResizeMoveWindow.Move Then
                        Temp &= ", "
                    End If
                End If

                If MacroAction.ResizeMoveWindow.Move Then
                    Temp &= "Move (" & MacroAction.ResizeMoveWindow.MoveX & "," & MacroAction.ResizeMoveWindow.MoveY & ")"
                End If

                Return Temp
            Case Main.MacroType.ChangeDisplayStyle
                Dim Temp As String = ""

                ' This case ignores onlyValues. A Style outside the three listed values leaves
                ' only the quoted title.
                Select Case MacroAction.ChangeDisplayStyle.Style
                    Case Main.DisplayStyle.Normal : Temp = "Set Normal "
                    Case Main.DisplayStyle.Maximize : Temp = "Maximize "
                    Case Main.DisplayStyle.Minimize : Temp = "Minimize "
                End Select

                Return Temp & """" & MacroAction.ChangeDisplayStyle.WindowTitle & """"
            Case Main.MacroType.OpenFile
                Dim Temp As String = ""

                If Not onlyValues Then
                    If MacroAction.OpenFileAction.WaitForExit Then
                        Temp = "Open (WaitExit) " & MacroAction.OpenFileAction.FileName
                    Else
                        Temp = "Open " & MacroAction.OpenFileAction.FileName
                    End If
                Else
                    If MacroAction.OpenFileAction.WaitForExit Then
                        Temp = "(WaitExit) " & MacroAction.OpenFileAction.FileName
                    Else
                        Temp = MacroAction.OpenFileAction.FileName
                    End If
                End If

                ' Arguments are appended after the file name in either mode, e.g. "Open app.exe /
                ' Args: -x".
                If MacroAction.OpenFileAction.Arguments <> "" Then
                    Temp &= " / Args: " & MacroAction.OpenFileAction.Arguments
                End If

                Return Temp

            Case Main.MacroType.PlaySound
                If Not onlyValues Then
                    Return "PlaySound: " & MacroAction.PlaySound.AudioFile
                Else
                    Return MacroAction.PlaySound.AudioFile
                End If
            Case Main.MacroType.SpeakText
                If Not onlyValues Then
                    Return "SpeakText """ & MacroAction.SpeakText.Text & """"
                Else
                    Return MacroAction.SpeakText.Text
                End If
            Case Main.MacroType.InsertText
                If Not onlyValues Then
                    Return "InsertText """ & MacroAction.InsertText.Text & """"
                Else
                    Return MacroAction.InsertText.Text
                End If
            Case Main.MacroType.ClipboardCopyPaste
                If Not onlyValues Then
                    ' Any value other than Copy is shown as Paste.
                    If MacroAction.Clipboard = Main.ClipboardCopyPaste.Copy Then
                        Return "Clipboard Copy"
                    Else
                        Return "Clipboard Paste"
                    End If
                Else
                    If MacroAction.Clipboard = Main.ClipboardCopyPaste.Copy Then
                        Return "Copy"
                    Else
                        Return "Paste"
                    End If
                End If

            Case Main.MacroType.LoopStartOrEnd
                ' LoopStartStop True marks a loop start and False its end. A count of 0 means
                ' endless, so 0 shows "infinite" and 5 shows "5x".
                If MacroAction.LoopAction.LoopStartStop Then
                    Dim Temp As String
                    If MacroAction.LoopAction.LoopCount = 0 Then
                        Temp = "infinite"
                    Else
                        Temp = MacroAction.LoopAction.LoopCount & "x"
                    End If
                    If Not onlyValues Then
                        Return "Loop Start (" & Temp & ")"
                    Else
                        Return "Start (" & Temp & ")"
                    End If
                Else
                    If Not onlyValues Then
                        Return "Loop End"
                    Else
                        Return "End"
                    End If
                End If

            Case Main.MacroType.Comment

                If Not onlyValues Then
                    ' Comments are shown in parentheses so they stand apart from real actions in
                    ' the grid.
                    Return "(" & MacroAction.Comment & ")"
                Else
                    Return MacroAction.Comment
                End If

            Case Main.MacroType.ToggleOnOff
                Dim OnOff As String
                ' Only 1 counts as On; every other value shows Off.
                If MacroAction.Toggle.ToggleOnOff = 1 Then OnOff = "On" Else OnOff = "Off"

                If Not onlyValues Then
                    Return "Toggle " & OnOff
                Else
                    Return OnOff
                End If

            Case Main.MacroType.Rotate
                If Not onlyValues Then
                    Return "Rotate (" & RotateIndex & ")"
                Else
                    ' The number becomes the function's String result, e.g. "3".
                    Return RotateIndex
                End If

            Case Main.MacroType.ResetAllToggleRotate
                If Not onlyValues Then
                    Return "Reset all Toggle/Rotate states"
                Else
                    Return "All Toggle/Rotate states"
                End If
            Case Main.MacroType.WaitForPixel
                Dim Temp As String = ""
                If Not onlyValues Then
                    Temp = "WaitForPixel "
                End If

                Temp &= "x" & MacroAction.WaitForPixel.Position.X & ",y" & MacroAction.WaitForPixel.Position.Y

                ' Position text follows the Mouse case's pattern, then colour, timeout and
                ' tolerance are added.
                If MacroAction.WaitForPixel.RelativeToWindowPos Then
                    Select Case MacroAction.WaitForPixel.RelativePosCorner
                        Case Main.RelativePosCorners.TopLeft : Temp &= " (TopLeft), "
                        Case Main.RelativePosCorners.TopRight : Temp &= " (TopRight), "
                        Case Main.RelativePosCorners.BtmLeft : Temp &= " (BtmLeft), "
                        Case Main.RelativePosCorners.BtmRight : Temp &= " (BtmRight), "
                        Case Main.RelativePosCorners.Center : Temp &= " (Center), "
                    End Select
                Else
                    Temp &= ", "
                End If

                Temp &= "Color: R=" & MacroAction.WaitForPixel.ColorRed & " G=" & MacroAction.WaitForPixel.ColorGreen & " B=" & MacroAction.WaitForPixel.ColorBlue & ", "

                ' The timeout is divided by 1000 without fixed decimals, so 2500 shows "2.5" with
                ' the culture's decimal mark.
                Temp &= "TimeOut: " & MacroAction.WaitForPixel.Timeout / 1000 & ", "

                Temp &= "Tolerance: " & MacroAction.WaitForPixel.Tolerance & "%"
                Return Temp

            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Shared, so other code can resolve a profile GUID against any profile array. It returns the
    ''' first profile whose GUID matches, or a warning text if none does; an empty array goes
    ''' straight to the warning.
    ''' </summary>
    Friend Shared Function GetProfileNameFromGuid(ByVal GUID As String, ByVal CurrentProfiles As Main.VoiceMacroProfile()) As String
        For i As Integer = 0 To CurrentProfiles.Length - 1
            If GUID = CurrentProfiles(i).GUID Then
                Return CurrentProfiles(i).ProfileName
            End If
        Next
        Return "Warning: Profile not found!"
    End Function

    ''' <summary>
    ''' Maps 0, 1 and 2 to Stop, Start and Toggle, and anything else to "error". No return type is
    ''' declared, so the result is typed Object.
    ''' </summary>
    Friend Shared Function GetStartStopToggleText(ByVal value As Int16)
        If value = 0 Then Return "Stop"
        If value = 1 Then Return "Start"
        If value = 2 Then Return "Toggle"
        Return "error"
    End Function

    ''' <summary>
    ''' Same pattern as GetStartStopToggleText for the window state: 0 Minimize, 1 Restore, 2
    ''' Toggle, otherwise "error".
    ''' </summary>
    Friend Shared Function GetMinRestToggleText(ByVal value As Int16)
        If value = 0 Then Return "Minimize"
        If value = 1 Then Return "Restore"
        If value = 2 Then Return "Toggle"
        Return "error"
    End Function

    ''' <summary>
    ''' Rebuilds the grid for the current profile. Each command gets one row: column 0 holds the
    ''' trigger text, and column 1 holds the repeat note plus up to 21 action texts. The method then
    ''' restores the selection and writes the counts to lblStatus. GotoLast selects the last row,
    ''' which Paste uses to show the pasted command.
    ''' </summary>
    Public Sub UpdateMacros(ByVal Optional GotoLast As Boolean = False)
        Dim CountShortcuts As Integer = 0
        Dim CountCommands As Integer = 0
        ' Assigning Nothing to an Integer gives 0, so without a previous selection the first row
        ' is selected again after the rebuild.
        Dim Temp As Integer = Nothing

        If dgMacros.Rows.Count > 0 AndAlso dgMacros.SelectedRows.Count > 0 Then
            Temp = dgMacros.SelectedRows(0).Index
        End If

        dgMacros.Rows.Clear()

        ' Each "&" is doubled because a Label shows a single "&" as a mnemonic underline rather
        ' than as text.
        lblTargetWindow.Text = "Target Window: " & CurrentProfiles(CurrentProfileIndex).TargetWindow.Replace("&", "&&")

        ' A profile with no commands stops here with zero counts; the grid stays empty and no row
        ' is selected.
        If CurrentProfiles(CurrentProfileIndex).Commands Is Nothing Then
            lblStatus.Text = "Macros Total: 0 / Active Commands: 0 / Active Shortcuts: 0"
            Exit Sub
        End If

        ' RotateIndex is not reset per command, so Rotate actions are numbered 1, 2, 3 and so on
        ' across the whole profile in list order. A later macro whose first Rotate follows two
        ' earlier ones shows "Rotate (3)".
        Dim RotateIndex As Integer = 0

        For Each item As Main.Commands In CurrentProfiles(CurrentProfileIndex).Commands
            Dim Selector As String = ""
            ' The profile's auto-activated macro, identified by GUID, gets an "(Auto) " prefix.
            If CurrentProfiles(CurrentProfileIndex).AutoActivateMacro = item.GUID Then Selector = "(Auto) "
            ' Recognition text is shown plainly when recognition is on, and in square brackets
            ' when it exists but is off.
            If item.UseRecognition Then
                Selector = Selector & Modules.GetFirstString(item.RecocnitionText, True)
            ElseIf item.RecocnitionText <> "" Then
                Selector = Selector & "[" & Modules.GetFirstString(item.RecocnitionText, True) & "]"
            End If
            If item.UseShortCut Then
                ' The " / " separator is used only when recognition text was shown before it.
                If item.UseRecognition And item.RecocnitionText <> "" Then
                    Selector &= " / " & GetShortCutDesc(item.ShortCut, True)
                Else
                    Selector &= GetShortCutDesc(item.ShortCut, True)
                End If
            End If

            ' A selector that is empty or only "None" gets "(Disabled)" appended. The Replace then
            ' drops a "/ None" left by a recognition macro whose shortcut has nothing set, so
            ' "hello / None" becomes "hello ".
            If Selector = "" Or Selector.ToUpper = "NONE" Then Selector &= "(Disabled)"
            Selector = Selector.Replace("/ None", "")

            ' Rows.Add fills column 0; the other cells are set below through the index of the row
            ' just added.
            dgMacros.Rows.Add(Selector)

            Dim Repeat As String = ""
            If item.Repeat Then
                If item.RepeatCount = 0 Then
                    Repeat = "(Repeat infinitely) "
                Else
                    Repeat = "(Repeat " & item.RepeatCount & "x) "
                End If
            End If

            If Not item.MacroActions Is Nothing Then
                If item.MacroActions.Length > 1 Then
                    ' m is the last action index, capped at 20, so at most 21 actions are
                    ' described. With 30 actions, indexes 0 to 20 are shown, joined by "; ".
                    Dim m As Integer = item.MacroActions.Length - 1
                    If m > 20 Then m = 20
                    For j As Integer = 0 To m
                        ' The counter is raised before the description is built, so the first
                        ' Rotate shows 1.
                        If item.MacroActions(j).MacroType = Main.MacroType.Rotate Then
                            RotateIndex += 1
                        End If

                        ' The onlyValues argument is skipped, so each action gets its full, named
                        ' form.
                        Repeat &= GetMacroActionDesc(item.MacroActions(j), , RotateIndex)
                        If j < m Then
                            Repeat &= "; "
                        End If
                    Next
                ElseIf item.MacroActions.Length > 0 Then
                    ' A single action is described without the loop and without a separator.
                    Repeat &= GetMacroActionDesc(item.MacroActions(0), , RotateIndex)
                End If
            End If

            ' The repeat note comes first, so a macro repeating 3 times starts with "(Repeat 3x)
            ' ".
            dgMacros.Item(1, dgMacros.Rows.Count - 1).Value = Repeat

            dgMacros.Item(0, dgMacros.Rows.Count - 1).Style.BackColor = Color.Gainsboro
            ' The macro's description becomes the tooltip of the trigger cell, which is shaded
            ' gray.
            dgMacros.Item(0, dgMacros.Rows.Count - 1).ToolTipText = item.Description

            ' These count enabled triggers, not rows; a macro using both recognition and a
            ' shortcut adds to both counts.
            If item.UseShortCut Then CountShortcuts += 1
            If item.UseRecognition Then CountCommands += 1
        Next

        If GotoLast Then
            Temp = dgMacros.Rows.Count - 1
        End If

        ' The saved index can be past the end when the new list is shorter; then no row is
        ' selected. With zero rows, 0 < 0 fails and nothing is selected.
        If Temp < dgMacros.Rows.Count Then
            dgMacros.Rows(Temp).Selected = True
            dgMacros.FirstDisplayedScrollingRowIndex = Temp
        End If

        ' The total comes from the grid's row count, which matches the number of commands after
        ' the rebuild.
        lblStatus.Text = "Macros Total: " & dgMacros.Rows.Count & " / " & "Active Commands: " & CountCommands & " / " & "Active Shortcuts: " & CountShortcuts
    End Sub

    ''' <summary>
    ''' Refills the combo from the profile names and reselects CurrentProfileIndex. Setting
    ''' SelectedIndex raises cbProfiles_SelectedIndexChanged, which rebuilds the grid. Combo
    ''' positions therefore match CurrentProfiles indexes.
    ''' </summary>
    Public Sub UpdateProfiles()
        cbProfiles.Items.Clear()

        ' Names are added in array order; this is what lets the combo index double as the profile
        ' index.
        For h As Integer = 0 To CurrentProfiles.Length - 1
            cbProfiles.Items.Add(CurrentProfiles(h).ProfileName)
        Next

        ' CurrentProfileIndex must be a valid position among the new items here; an index past the
        ' end makes the assignment throw.
        cbProfiles.SelectedIndex = CurrentProfileIndex
    End Sub

    Private Sub cbProfiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbProfiles.SelectedIndexChanged
        ' Combo changes made by the user and those set in code by UpdateProfiles, import and
        ' Profiles_Shown both move CurrentProfileIndex and redraw the grid.
        CurrentProfileIndex = cbProfiles.SelectedIndex
        UpdateMacros()
    End Sub

    ''' <summary>
    ''' Only closes; nothing from CurrentProfiles is copied into Main._Profiles.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub dgMacros_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgMacros.KeyDown
        ' Enter is marked handled so the grid does not move the selection to the next row; the
        ' form's KeyUp handler uses Enter for Save.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Escape acts as Cancel and Enter as Save. Both handlers ignore their EventArgs, so Nothing is
    ''' passed.
    ''' </summary>
    Private Sub Profiles_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Escape Then
            btnCancel_Click(Me, Nothing)
        ElseIf e.KeyCode = Keys.Enter Then
            btnSave_Click(Me, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Public requests that Profiles_Shown reads once: the profile and the row to open in the macro
    ''' editor. A value of -1 means none.
    ''' </summary>
    Public DirectEditIndexMacro As Integer = -1
    Public DirectEditIndexProfile As Integer = -1
    ''' <summary>
    ''' When True, Profiles_Shown opens the add-macro dialog once and clears the flag.
    ''' </summary>
    Public DirectAdd As Boolean = False

    Private Sub Profiles_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The flag is cleared first, so a later showing of the form does not open the dialog
        ' again.
        If DirectAdd Then
            DirectAdd = False
            tsbAddMacros_Click(Me, Nothing)
        End If

        dgMacros.Focus()

        If DirectEditIndexProfile < 0 Then Exit Sub

        ' Setting the combo index first rebuilds the grid for that profile, so the macro row
        ' exists when it is selected next. The indexes are reset before the edit dialog opens so
        ' the request acts only once.
        cbProfiles.SelectedIndex = DirectEditIndexProfile
        dgMacros.Rows(DirectEditIndexMacro).Selected = True
        DirectEditIndexProfile = -1
        DirectEditIndexMacro = -1
        tsbEditMacro_Click(Me, Nothing)
    End Sub

    Private Sub Profiles_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' A saved height of 0 means no geometry has been stored yet, so the designer size and
        ' position stay.
        If Main._AppConfig.MacrosWinSize.Height = 0 Then Exit Sub

        ' Geometry is applied only in the normal state; a maximized or minimized window keeps its
        ' state.
        If Me.WindowState = FormWindowState.Normal Then
            Me.Left = Main._AppConfig.MacrosWinPos.X
            Me.Top = Main._AppConfig.MacrosWinPos.Y
            Me.Width = Main._AppConfig.MacrosWinSize.Width
            Me.Height = Main._AppConfig.MacrosWinSize.Height
        End If
    End Sub

    Private Sub tsbAddMacros_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAddMacros.Click
        ' Without a profile there is nothing to add a macro to, so the dialog is not opened.
        If CurrentProfiles.Count = 0 Then Exit Sub
        AddMacro.AddNew = True
        AddMacro.ShowDialog(Me)
    End Sub

    Private Sub tsbEditMacro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEditMacro.Click, dgMacros.CellDoubleClick
        ' Without a selected row, nothing opens.
        If dgMacros.SelectedRows.Count = 0 Then Exit Sub

        AddMacro.AddNew = False
        ' The editor gets a Deepclone of the selected command, found by using the grid row index
        ' as the array index. UpdateMe(False) runs after the copy is set and before the dialog
        ' opens.
        AddMacro.CurrentCommand = CurrentProfiles(CurrentProfileIndex).Commands(dgMacros.SelectedRows(0).Index).Deepclone
        AddMacro.UpdateMe(False)
        AddMacro.ShowDialog(Me)
    End Sub

    Private Sub tsbDeleteMacro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDeleteMacro.Click
        If dgMacros.SelectedRows.Count = 0 Then Exit Sub
        Dim keepPos As Integer = dgMacros.SelectedRows(0).Index

        ' If the deleted macro was the profile's auto macro, the reference is cleared so that no
        ' GUID points to a removed command.
        If CurrentProfiles(CurrentProfileIndex).AutoActivateMacro = CurrentProfiles(CurrentProfileIndex).Commands(dgMacros.SelectedRows(0).Index).GUID Then
            CurrentProfiles(CurrentProfileIndex).AutoActivateMacro = ""
        End If

        ' The command and the grid row are removed at the same index, which keeps row i matched
        ' with Commands(i) without a full rebuild.
        CurrentProfiles(CurrentProfileIndex).Commands = Modules.RemoveAt(Of Main.Commands)(CurrentProfiles(CurrentProfileIndex).Commands, dgMacros.SelectedRows(0).Index)
        dgMacros.Rows.RemoveAt(dgMacros.SelectedRows(0).Index)

    End Sub

    Private Sub tsbClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClearAll.Click
        ' Asks before wiping; any answer but Yes leaves the profile untouched.
        Dim DR As DialogResult = MsgBox("Are you sure you want clear ALL Macros from this Profile?", MsgBoxStyle.YesNo, "Clear all Macros")
        ' Commands becomes Nothing, which UpdateMacros, btnSave_Click and export all treat as a
        ' profile with no macros.
        If DR = Windows.Forms.DialogResult.Yes Then
            CurrentProfiles(CurrentProfileIndex).Commands = Nothing
            dgMacros.Rows.Clear()
        End If
    End Sub

    Private Sub tsbCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCopy.Click
        If dgMacros.SelectedRows.Count > 0 Then
            ' The copy is a clone with a fresh GUID, so a pasted macro does not share its GUID
            ' with the original, which AutoActivateMacro or RunOtherMacro actions may point to.
            CopiedCommand = CurrentProfiles(CurrentProfileIndex).Commands(dgMacros.SelectedRows(0).Index).Deepclone
            CopiedCommand.GUID = Guid.NewGuid.ToString()
        End If
    End Sub

    Private Sub tsbPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPaste.Click
        ' Checks whether anything has been copied yet.
        If CopiedCommand.Equals(Nothing) Then Exit Sub

        Dim TempCurrentProfile As Integer = CurrentProfileIndex

        ' The array grows by one. Nothing becomes a single slot, and an array of length 4 is
        ' redimmed to upper bound 4, i.e. length 5, keeping its items.
        If CurrentProfiles(TempCurrentProfile).Commands Is Nothing Then
            ReDim CurrentProfiles(TempCurrentProfile).Commands(0)
        Else
            ReDim Preserve CurrentProfiles(TempCurrentProfile).Commands(CurrentProfiles(TempCurrentProfile).Commands.Length)
        End If

        CurrentProfiles(TempCurrentProfile).Commands(CurrentProfiles(TempCurrentProfile).Commands.Length - 1) = CopiedCommand.Deepclone
        ' The held copy gets a new GUID after each paste, so pasting twice yields two macros with
        ' different GUIDs.
        CopiedCommand.GUID = Guid.NewGuid.ToString()

        ' True selects the pasted last row and scrolls to it.
        UpdateMacros(True)
    End Sub

    ''' <summary>
    ''' Writes the current profile alone to an XML file the user picks. An existing file is first
    ''' renamed to the same name plus "bak", so Profile.xml becomes Profile.xmlbak. The backup is
    ''' deleted after a full write. On any exception, the partial file is deleted and the backup is
    ''' renamed back.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        ' The start folder is set only while the dialog has none: the saved import/export folder
        ' if there is one, else the program folder.
        If SaveFileDialog.InitialDirectory = "" Then
            If Main._AppConfig.ImportExportDir <> "" Then
                SaveFileDialog.InitialDirectory = Main._AppConfig.ImportExportDir
            Else
                SaveFileDialog.InitialDirectory = Application.StartupPath
            End If
        End If
        ' The profile name is proposed as the file name.
        SaveFileDialog.FileName = CurrentProfiles(CurrentProfileIndex).ProfileName
        Dim DR As DialogResult = SaveFileDialog.ShowDialog(Me)
        If DR = Windows.Forms.DialogResult.OK Then

            ' The chosen folder is stored for the next import or export.
            Main._AppConfig.ImportExportDir = Path.GetDirectoryName(SaveFileDialog.FileName)

            'Delete old File
            If System.IO.File.Exists(SaveFileDialog.FileName) Then
                ' An older backup is removed first, because Rename fails when the target name
                ' already exists.
                If System.IO.File.Exists(SaveFileDialog.FileName & "bak") Then
                    Kill(SaveFileDialog.FileName & "bak")
                End If

                Rename(SaveFileDialog.FileName, SaveFileDialog.FileName & "bak")
            End If

            ' FileMode.Create creates the file or truncates it, and the writer uses UTF-8 to match
            ' the encoding named in the XML declaration.
            Dim filestream As New FileStream(SaveFileDialog.FileName, System.IO.FileMode.Create, System.IO.FileAccess.Write)
            Dim writer As StreamWriter = New System.IO.StreamWriter(filestream, System.Text.Encoding.UTF8)

            Try
                writer.WriteLine("<?xml version=""1.0"" encoding=""utf-8""?>")
                writer.WriteLine("<VoiceMacroProfile xmlns:ext=""VoiceMacro exported Profile Data File"">")
                ' Free text goes through Modules.encodeEntry before being placed between tags,
                ' while GUIDs and numbers are written as they are. Booleans are lower-cased below
                ' because ToString gives "True", which is not an XML boolean that XmlSerializer
                ' reads back.
                writer.WriteLine("  <GUID>" & CurrentProfiles(CurrentProfileIndex).GUID & "</GUID>")
                writer.WriteLine("  <ProfileName>" & Modules.encodeEntry(CurrentProfiles(CurrentProfileIndex).ProfileName) & "</ProfileName>")
                writer.WriteLine("  <TargetWindow>" & Modules.encodeEntry(CurrentProfiles(CurrentProfileIndex).TargetWindow) & "</TargetWindow>")
                writer.WriteLine("  <AutoActivateMacro>" & CurrentProfiles(CurrentProfileIndex).AutoActivateMacro & "</AutoActivateMacro>")

                If CurrentProfiles(CurrentProfileIndex).Commands IsNot Nothing Then
                    writer.WriteLine("  <Commands>")
                    ' Only the current profile's commands are written; other profiles are not part
                    ' of the file.
                    For Each cmd In CurrentProfiles(CurrentProfileIndex).Commands

                        writer.WriteLine("    <Commands>")
                        writer.WriteLine("      <GUID>" & cmd.GUID & "</GUID>")
                        ' Description and RecocnitionText elements are left out when empty; every
                        ' other command field is always written.
                        If cmd.Description <> "" Then writer.WriteLine("      <Description>" & Modules.encodeEntry(cmd.Description) & "</Description>")
                        If cmd.RecocnitionText <> "" Then writer.WriteLine("      <RecocnitionText>" & Modules.encodeEntry(cmd.RecocnitionText) & "</RecocnitionText>")
                        writer.WriteLine("      <ShortCut>")
                        ' The key is written by its enum name through ToString.
                        writer.WriteLine("        <Key>" & cmd.ShortCut.Key.ToString & "</Key>")
                        writer.WriteLine("        <lShift>" & cmd.ShortCut.lShift.ToString.ToLower & "</lShift>")
                        writer.WriteLine("        <rShift>" & cmd.ShortCut.rShift.ToString.ToLower & "</rShift>")
                        writer.WriteLine("        <Alt>" & cmd.ShortCut.Alt.ToString.ToLower & "</Alt>")
                        writer.WriteLine("        <rCTRL>" & cmd.ShortCut.rCTRL.ToString.ToLower & "</rCTRL>")
                        writer.WriteLine("        <lCTRL>" & cmd.ShortCut.lCTRL.ToString.ToLower & "</lCTRL>")
                        writer.WriteLine("        <LWin>" & cmd.ShortCut.LWin.ToString.ToLower & "</LWin>")
                        writer.WriteLine("        <RWin>" & cmd.ShortCut.RWin.ToString.ToLower & "</RWin>")
                        writer.WriteLine("        <ALTGR>" & cmd.ShortCut.ALTGR.ToString.ToLower & "</ALTGR>")
                        writer.WriteLine("        <lButton>" & cmd.ShortCut.lButton.ToString.ToLower & "</lButton>")
                        writer.WriteLine("        <rButton>" & cmd.ShortCut.rButton.ToString.ToLower & "</rButton>")
                        writer.WriteLine("        <mButton>" & cmd.ShortCut.mButton.ToString.ToLower & "</mButton>")
                        writer.WriteLine("        <xButton1>" & cmd.ShortCut.xButton1.ToString.ToLower & "</xButton1>")
                        writer.WriteLine("        <xButton2>" & cmd.ShortCut.xButton2.ToString.ToLower & "</xButton2>")
                        writer.WriteLine("        <Clicks>" & cmd.ShortCut.Clicks & "</Clicks>")
                        writer.WriteLine("        <PassThrough>" & cmd.ShortCut.PassThrough.ToString.ToLower & "</PassThrough>")
                        writer.WriteLine("      </ShortCut>")
                        writer.WriteLine("      <UseRecognition>" & cmd.UseRecognition.ToString.ToLower & "</UseRecognition>")
                        writer.WriteLine("      <UseShortCut>" & cmd.UseShortCut.ToString.ToLower & "</UseShortCut>")
                        writer.WriteLine("      <Repeat>" & cmd.Repeat.ToString.ToLower & "</Repeat>")
                        writer.WriteLine("      <RepeatCount>" & cmd.RepeatCount & "</RepeatCount>")
                        writer.WriteLine("      <OnlyIfTargetWinActive>" & cmd.OnlyIfTargetWinActive.ToString.ToLower & "</OnlyIfTargetWinActive>")
                        writer.WriteLine("      <ActivateTargetWin>" & cmd.ActivateTargetWin.ToString.ToLower & "</ActivateTargetWin>")
                        writer.WriteLine("      <OnlyOneThread>" & cmd.OnlyOneThread.ToString.ToLower & "</OnlyOneThread>")

                        writer.WriteLine("      <MacroActions>")

                        'MacroActions
                        If cmd.MacroActions IsNot Nothing Then
                            For Each MacroAction In cmd.MacroActions
                                writer.WriteLine("        <MacroAction>")
                                ' Each action carries its MacroType and then only the element for
                                ' that type. Types without data, such as AbortAll or Rotate, write
                                ' nothing more.
                                writer.WriteLine("          <MacroType>" & MacroAction.MacroType & "</MacroType>")

                                Select Case MacroAction.MacroType
                                    Case Main.MacroType.Keyboard
                                        writer.WriteLine("          <Keyboard>")
                                        writer.WriteLine("            <Key>" & MacroAction.Keyboard.Key.ToString & "</Key>")
                                        writer.WriteLine("            <ClickDownUp>" & MacroAction.Keyboard.ClickDownUp & "</ClickDownUp>")
                                        writer.WriteLine("            <lShift>" & MacroAction.Keyboard.lShift.ToString.ToLower & "</lShift>")
                                        writer.WriteLine("            <rShift>" & MacroAction.Keyboard.rShift.ToString.ToLower & "</rShift>")
                                        writer.WriteLine("            <Alt>" & MacroAction.Keyboard.Alt.ToString.ToLower & "</Alt>")
                                        writer.WriteLine("            <rCTRL>" & MacroAction.Keyboard.rCTRL.ToString.ToLower & "</rCTRL>")
                                        writer.WriteLine("            <lCTRL>" & MacroAction.Keyboard.lCTRL.ToString.ToLower & "</lCTRL>")
                                        writer.WriteLine("            <LWin>" & MacroAction.Keyboard.LWin.ToString.ToLower & "</LWin>")
                                        writer.WriteLine("            <RWin>" & MacroAction.Keyboard.RWin.ToString.ToLower & "</RWin>")
                                        writer.WriteLine("            <ALTGR>" & MacroAction.Keyboard.ALTGR.ToString.ToLower & "</ALTGR>")
                                        writer.WriteLine("            <ClickDuration>" & MacroAction.Keyboard.ClickDuration & "</ClickDuration>")
                                        writer.WriteLine("          </Keyboard>")
                                    Case Main.MacroType.Mouse
                                        writer.WriteLine("          <Mouse>")
                                        writer.WriteLine("            <Move>" & MacroAction.Mouse.Move.ToString.ToLower & "</Move>")
                                        writer.WriteLine("            <Click>" & MacroAction.Mouse.Click.ToString.ToLower & "</Click>")
                                        writer.WriteLine("            <Scroll>" & MacroAction.Mouse.Scroll.ToString.ToLower & "</Scroll>")
                                        writer.WriteLine("            <Position>")
                                        writer.WriteLine("              <X>" & MacroAction.Mouse.Position.X & "</X>")
                                        writer.WriteLine("              <Y>" & MacroAction.Mouse.Position.Y & "</Y>")
                                        writer.WriteLine("            </Position>")
                                        writer.WriteLine("            <lButton>" & MacroAction.Mouse.lButton & "</lButton>")
                                        writer.WriteLine("            <mButton>" & MacroAction.Mouse.mButton & "</mButton>")
                                        writer.WriteLine("            <rButton>" & MacroAction.Mouse.rButton & "</rButton>")
                                        writer.WriteLine("            <xButton1>" & MacroAction.Mouse.xButton1 & "</xButton1>")
                                        writer.WriteLine("            <xButton2>" & MacroAction.Mouse.xButton2 & "</xButton2>")
                                        writer.WriteLine("            <Clicks>" & MacroAction.Mouse.Clicks & "</Clicks>")
                                        writer.WriteLine("            <ClickDuration>" & MacroAction.Mouse.ClickDuration & "</ClickDuration>")
                                        writer.WriteLine("            <ScrollDistance>" & MacroAction.Mouse.ScrollDistance & "</ScrollDistance>")
                                        writer.WriteLine("            <RelativeToWindowPos>" & MacroAction.Mouse.RelativeToWindowPos.ToString.ToLower & "</RelativeToWindowPos>")
                                        writer.WriteLine("            <RelativePosCorner>" & MacroAction.Mouse.RelativePosCorner & "</RelativePosCorner>")
                                        writer.WriteLine("            <ReturnToOldLocation>" & MacroAction.Mouse.ReturnToOldLocation.ToString.ToLower & "</ReturnToOldLocation>")
                                        writer.WriteLine("          </Mouse>")
                                    Case Main.MacroType.Pause
                                        writer.WriteLine("          <Pause>" & MacroAction.Pause & "</Pause>")
                                    Case Main.MacroType.FindWindowAndActivate
                                        writer.WriteLine("          <FindWindowAndActivate>" & Modules.encodeEntry(MacroAction.FindWindowAndActivate) & "</FindWindowAndActivate>")
                                    Case Main.MacroType.StartStopListen
                                        writer.WriteLine("          <StartStopListen>" & MacroAction.StartStopListen & "</StartStopListen>")
                                    Case Main.MacroType.StartStopExecute
                                        writer.WriteLine("          <StartStopExecute>" & MacroAction.StartStopExecute & "</StartStopExecute>")
                                    Case Main.MacroType.StartStopAutoProfile
                                        writer.WriteLine("          <StartStopAutoProfile>" & MacroAction.StartStopAutoProfile & "</StartStopAutoProfile>")
                                    Case Main.MacroType.StartStopShortCuts
                                        writer.WriteLine("          <StartStopShortCuts>" & MacroAction.StartStopShortCuts & "</StartStopShortCuts>")
                                    Case Main.MacroType.MinRestToggleVM
                                        writer.WriteLine("          <MinRestToggleVM>" & MacroAction.MinRestToggleVM & "</MinRestToggleVM>")
                                    Case Main.MacroType.CloseWindow
                                        writer.WriteLine("          <CloseWindow>")
                                        writer.WriteLine("            <WindowName>" & Modules.encodeEntry(MacroAction.CloseWindow.WindowName) & "</WindowName>")
                                        writer.WriteLine("          </CloseWindow>")
                                    Case Main.MacroType.WaitForWindow
                                        writer.WriteLine("          <WaitForWindow>")
                                        writer.WriteLine("            <WindowName>" & Modules.encodeEntry(MacroAction.WaitForWindow.WindowName) & "</WindowName>")
                                        writer.WriteLine("            <AbortTimeOut>" & MacroAction.WaitForWindow.AbortTimeOut.ToString.ToLower & "</AbortTimeOut>")
                                        writer.WriteLine("            <Timeout>" & MacroAction.WaitForWindow.Timeout & "</Timeout>")
                                        writer.WriteLine("          </WaitForWindow>")
                                    Case Main.MacroType.KillProcess
                                        writer.WriteLine("          <KillProcess>")
                                        writer.WriteLine("            <ProcessName>" & Modules.encodeEntry(MacroAction.KillProcess.ProcessName) & "</ProcessName>")
                                        writer.WriteLine("          </KillProcess>")
                                    Case Main.MacroType.SwitchToProfile
                                        writer.WriteLine("          <SwitchToProfile>")
                                        writer.WriteLine("            <ProfileGUID>" & MacroAction.SwitchToProfile.ProfileGUID & "</ProfileGUID>")
                                        writer.WriteLine("          </SwitchToProfile>")
                                    Case Main.MacroType.RunOtherMacro
                                        writer.WriteLine("          <RunOtherMacro>")
                                        writer.WriteLine("            <ProfileGUID>" & MacroAction.RunOtherMacro.ProfileGUID & "</ProfileGUID>")
                                        writer.WriteLine("            <MacroGUID>" & MacroAction.RunOtherMacro.MacroGUID & "</MacroGUID>")
                                        writer.WriteLine("            <RunOnlyOneThread>" & MacroAction.RunOtherMacro.RunOnlyOneThread.ToString.ToLower & "</RunOnlyOneThread>")
                                        writer.WriteLine("          </RunOtherMacro>")
                                    Case Main.MacroType.ChangeTargetWindow
                                        writer.WriteLine("          <ChangeTargetWindow>")
                                        writer.WriteLine("            <TargetWindow>" & Modules.encodeEntry(MacroAction.ChangeTargetWindow.TargetWindow) & "</TargetWindow>")
                                        writer.WriteLine("          </ChangeTargetWindow>")
                                    Case Main.MacroType.ChangeWindowTitle
                                        writer.WriteLine("          <ChangeWindowTitle>")
                                        writer.WriteLine("            <Title>" & Modules.encodeEntry(MacroAction.ChangeWindowTitle.Title) & "</Title>")
                                        writer.WriteLine("          </ChangeWindowTitle>")
                                    Case Main.MacroType.ResizeMoveWindow
                                        writer.WriteLine("          <ResizeMoveWindow>")
                                        writer.WriteLine("            <WindowTitle>" & Modules.encodeEntry(MacroAction.ResizeMoveWindow.WindowTitle) & "</WindowTitle>")
                                        writer.WriteLine("            <Resize>" & MacroAction.ResizeMoveWindow.Resize.ToString.ToLower & "</Resize>")
                                        writer.WriteLine("            <ResizeWidth>" & MacroAction.ResizeMoveWindow.ResizeWidth & "</ResizeWidth>")
                                        writer.WriteLine("            <ResizeHeight>" & MacroAction.ResizeMoveWindow.ResizeHeight & "</ResizeHeight>")
                                        writer.WriteLine("            <Move>" & MacroAction.ResizeMoveWindow.Move.ToString.ToLower & "</Move>")
                                        writer.WriteLine("            <MoveX>" & MacroAction.ResizeMoveWindow.MoveX & "</MoveX>")
                                        writer.WriteLine("            <MoveY>" & MacroAction.ResizeMoveWindow.MoveY & "</MoveY>")
                                        writer.WriteLine("          </ResizeMoveWindow>")
                                    Case Main.MacroType.ChangeDisplayStyle
                                        writer.WriteLine("          <ChangeDisplayStyle>")
                                        writer.WriteLine("            <WindowTitle>" & Modules.encodeEntry(MacroAction.ChangeDisplayStyle.WindowTitle) & "</WindowTitle>")
                                        writer.WriteLine("            <Style>" & MacroAction.ChangeDisplayStyle.Style & "</Style>")
                                        writer.WriteLine("          </ChangeDisplayStyle>")
                                    Case Main.MacroType.OpenFile
                                        writer.WriteLine("          <OpenFileAction>")
                                        writer.WriteLine("            <FileName>" & Modules.encodeEntry(MacroAction.OpenFileAction.FileName) & "</FileName>")
                                        writer.WriteLine("            <Arguments>" & Modules.encodeEntry(MacroAction.OpenFileAction.Arguments) & "</Arguments>")
                                        writer.WriteLine("            <WorkingDirectory>" & Modules.encodeEntry(MacroAction.OpenFileAction.WorkingDirectory) & "</WorkingDirectory>")
                                        writer.WriteLine("            <WaitForExit>" & MacroAction.OpenFileAction.WaitForExit.ToString.ToLower & "</WaitForExit>")
                                        writer.WriteLine("          </OpenFileAction>")
                                    Case Main.MacroType.PlaySound
                                        writer.WriteLine("          <PlaySound>")
                                        writer.WriteLine("            <AudioFile>" & Modules.encodeEntry(MacroAction.PlaySound.AudioFile) & "</AudioFile>")
                                        writer.WriteLine("            <Volume>" & MacroAction.PlaySound.Volume & "</Volume>")
                                        writer.WriteLine("          </PlaySound>")
                                    Case Main.MacroType.SpeakText
                                        writer.WriteLine("          <SpeakText>")
                                        writer.WriteLine("            <Text>" & Modules.encodeEntry(MacroAction.SpeakText.Text) & "</Text>")
                                        writer.WriteLine("            <Voice>" & Modules.encodeEntry(MacroAction.SpeakText.Voice) & "</Voice>")
                                        writer.WriteLine("            <Speed>" & MacroAction.SpeakText.Speed & "</Speed>")
                                        writer.WriteLine("            <Volume>" & MacroAction.SpeakText.Volume & "</Volume>")
                                        writer.WriteLine("          </SpeakText>")
                                    Case Main.MacroType.InsertText
                                        writer.WriteLine("          <InsertText>")
                                        writer.WriteLine("            <Text>" & Modules.encodeEntry(MacroAction.InsertText.Text) & "</Text>")
                                        writer.WriteLine("          </InsertText>")
                                    Case Main.MacroType.ClipboardCopyPaste
                                        writer.WriteLine("          <Clipboard>" & MacroAction.Clipboard & "</Clipboard>")
                                    Case Main.MacroType.LoopStartOrEnd
                                        writer.WriteLine("          <LoopAction>")
                                        writer.WriteLine("            <LoopStartStop>" & MacroAction.LoopAction.LoopStartStop.ToString.ToLower & "</LoopStartStop>")
                                        writer.WriteLine("            <LoopCount>" & MacroAction.LoopAction.LoopCount & "</LoopCount>")
                                        writer.WriteLine("          </LoopAction>")
                                    Case Main.MacroType.Comment
                                        writer.WriteLine("          <Comment>" & Modules.encodeEntry(MacroAction.Comment) & "</Comment>")
                                    Case Main.MacroType.ToggleOnOff
                                        writer.WriteLine("          <Toggle>")
                                        writer.WriteLine("            <ToggleOnOff>" & MacroAction.Toggle.ToggleOnOff & "</ToggleOnOff>")
                                        writer.WriteLine("          </Toggle>")
                                    Case Main.MacroType.WaitForPixel
                                        writer.WriteLine("          <WaitForPixel>")
                                        writer.WriteLine("            <RelativeToWindowPos>" & MacroAction.WaitForPixel.RelativeToWindowPos.ToString.ToLower & "</RelativeToWindowPos>")
                                        writer.WriteLine("            <RelativePosCorner>" & MacroAction.WaitForPixel.RelativePosCorner & "</RelativePosCorner>")
                                        writer.WriteLine("            <Position>")
                                        writer.WriteLine("              <X>" & MacroAction.WaitForPixel.Position.X & "</X>")
                                        writer.WriteLine("              <Y>" & MacroAction.WaitForPixel.Position.Y & "</Y>")
                                        writer.WriteLine("            </Position>")
                                        writer.WriteLine("            <ColorRed>" & MacroAction.WaitForPixel.ColorRed & "</ColorRed>")
                                        writer.WriteLine("            <ColorGreen>" & MacroAction.WaitForPixel.ColorGreen & "</ColorGreen>")
                                        writer.WriteLine("            <ColorBlue>" & MacroAction.WaitForPixel.ColorBlue & "</ColorBlue>")
                                        writer.WriteLine("            <Timeout>" & MacroAction.WaitForPixel.Timeout & "</Timeout>")
                                        writer.WriteLine("            <Pollrate>" & MacroAction.WaitForPixel.Pollrate & "</Pollrate>")
                                        writer.WriteLine("            <Tolerance>" & MacroAction.WaitForPixel.Tolerance & "</Tolerance>")
                                        writer.WriteLine("          </WaitForPixel>")

                                End Select

                                ' DoEvents lets the window process messages during a long export.
                                Application.DoEvents()
                                writer.WriteLine("        </MacroAction>")
                            Next
                        End If

                        ' MacroActions is written even for a command without actions, as an empty
                        ' element.
                        writer.WriteLine("      </MacroActions>")
                        writer.WriteLine("    </Commands>")

                    Next
                    writer.WriteLine("  </Commands>")
                End If
                writer.WriteLine("</VoiceMacroProfile>")
                ' The writer and the stream are closed before the backup is deleted, so the new
                ' file is flushed to disk first.
                writer.Close()
                filestream.Close()

                'Remove the backup of the old File
                If System.IO.File.Exists(SaveFileDialog.FileName & "bak") Then
                    Kill(SaveFileDialog.FileName & "bak")
                End If

            Catch ex As Exception
                ' On error both are closed so that the partial file can be deleted; the backup
                ' then takes its name again and the error text is shown.
                writer.Close()
                filestream.Close()

                'Return old File
                If System.IO.File.Exists(SaveFileDialog.FileName) Then
                    Kill(SaveFileDialog.FileName)

                    If System.IO.File.Exists(SaveFileDialog.FileName & "bak") Then
                        Rename(SaveFileDialog.FileName & "bak", SaveFileDialog.FileName)
                    End If
                End If

                MsgBox("Error exporting Profile!" & vbNewLine & ex.Message, MsgBoxStyle.Information, "VoiceMacro - Error!")
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Reads a profile file through XmlSerializer into Main.VoiceMacroProfile and appends it as a
    ''' new profile, which then becomes the selected one. A file that fails to parse only shows a
    ''' message and leaves the profiles unchanged.
    ''' </summary>
    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        If OpenFileDialog.InitialDirectory = "" Then
            If Main._AppConfig.ImportExportDir <> "" Then
                OpenFileDialog.InitialDirectory = Main._AppConfig.ImportExportDir
            Else
                OpenFileDialog.InitialDirectory = Application.StartupPath
            End If
        End If
        Dim DR As DialogResult = OpenFileDialog.ShowDialog(Me)
        If DR = Windows.Forms.DialogResult.OK Then

            If IO.File.Exists(OpenFileDialog.FileName) Then

                Dim Prof As Main.VoiceMacroProfile
                Dim reader As StreamReader = Nothing
                Dim xmlser As XmlSerializer

                Try
                    ' The file is read as UTF-8, the encoding the export writes.
                    reader = New StreamReader(OpenFileDialog.FileName, System.Text.Encoding.UTF8)
                    xmlser = New XmlSerializer(GetType(Main.VoiceMacroProfile))
                    Dim settings As New System.Xml.XmlReaderSettings()
                    ' DTDs are refused and no resolver is set, so the reader does not load
                    ' external entities or documents named in the file.
                    settings.DtdProcessing = System.Xml.DtdProcessing.Prohibit
                    settings.XmlResolver = Nothing
                    Prof = DirectCast(xmlser.Deserialize(System.Xml.XmlReader.Create(reader, settings)), Main.VoiceMacroProfile)

                    ' The reader is closed before the profile arrays change.
                    xmlser = Nothing
                    reader.Close()
                    reader = Nothing

                    ' The combo entry is added before the array grows, and both get the same new
                    ' index, which keeps the combo and the array aligned.
                    Me.cbProfiles.Items.Add(Prof.ProfileName & " (Import)")

                    ' The array grows by one; with 3 profiles it becomes length 4 and the new
                    ' index is 3.
                    If CurrentProfiles.Length = 0 Then
                        ReDim CurrentProfiles(0)
                        CurrentProfileIndex = 0
                    Else
                        ReDim Preserve CurrentProfiles(CurrentProfiles.Length)
                        CurrentProfileIndex = CurrentProfiles.Length - 1
                    End If

                    ' Only the target window, the name (with " (Import)") and the commands are
                    ' taken from the file. The entry gets a new GUID; other fields of the new
                    ' entry keep their default values.
                    CurrentProfiles(CurrentProfileIndex).GUID = Guid.NewGuid.ToString()
                    CurrentProfiles(CurrentProfileIndex).TargetWindow = Prof.TargetWindow
                    CurrentProfiles(CurrentProfileIndex).ProfileName = Prof.ProfileName & " (Import)"
                    If Prof.Commands IsNot Nothing Then
                        ReDim CurrentProfiles(CurrentProfileIndex).Commands(Prof.Commands.Length - 1)
                        For l As Integer = 0 To Prof.Commands.Length - 1
                            ' Each imported command is cloned into the new entry, and command
                            ' GUIDs are kept as they are in the file.
                            CurrentProfiles(CurrentProfileIndex).Commands(l) = Prof.Commands(l).Deepclone
                        Next
                    End If
                    Prof = Nothing

                Catch ex As Exception
                    xmlser = Nothing
                    ' The reader is Nothing if the StreamReader constructor itself failed, so it
                    ' is closed only when it was created.
                    If reader IsNot Nothing Then reader.Close()
                    reader = Nothing
                    MsgBox(OpenFileDialog.FileName & vbNewLine & "seems to be corrupt, sorry!", MsgBoxStyle.Information, "VoiceMacro - Error!")
                End Try

                ' Selecting the new index raises the change handler, which shows the imported
                ' profile's macros. After an error CurrentProfileIndex is unchanged, so the same
                ' profile stays selected.
                cbProfiles.SelectedIndex = CurrentProfileIndex
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected macro up one place by moving its grid row and swapping the two commands,
    ''' so row order and Commands order stay the same. Example: row 3 goes to 2, and Commands(2) and
    ''' Commands(3) trade places.
    ''' </summary>
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click

        If dgMacros.SelectedRows.Count = 0 Then Exit Sub
        ' The first row cannot move up.
        If dgMacros.SelectedRows(0).Index = 0 Then Exit Sub

        Dim selectedIndex As Integer = dgMacros.SelectedRows(0).Index
        Dim selectedRow As DataGridViewRow = dgMacros.Rows(selectedIndex)

        ' The same DataGridViewRow object is removed and reinserted, so its cells, style and
        ' tooltip move with it and no rebuild is needed.
        dgMacros.Rows.RemoveAt(selectedIndex)
        dgMacros.Rows.Insert(selectedIndex - 1, selectedRow)
        dgMacros.Rows(selectedIndex - 1).Selected = True

        Dim CommandsbufferBefore As New Main.Commands
        ' The lower command is cloned into a buffer before its slot is overwritten; without the
        ' buffer the swap would lose one command.
        CommandsbufferBefore = CurrentProfiles(CurrentProfileIndex).Commands(selectedIndex).Deepclone

        CurrentProfiles(CurrentProfileIndex).Commands(selectedIndex) = CurrentProfiles(CurrentProfileIndex).Commands(selectedIndex - 1).Deepclone
        CurrentProfiles(CurrentProfileIndex).Commands(selectedIndex - 1) = CommandsbufferBefore.Deepclone
    End Sub

    ''' <summary>
    ''' Mirror of btnUp_Click: row i moves to i+1 and Commands(i) swaps with Commands(i+1). The last
    ''' row cannot move down.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        If dgMacros.SelectedRows.Count = 0 Then Exit Sub
        If dgMacros.SelectedRows(0).Index = dgMacros.Rows.Count - 1 Then Exit Sub

        Dim selectedIndex As Integer = dgMacros.SelectedRows(0).Index
        Dim selectedRow As DataGridViewRow = dgMacros.Rows(selectedIndex)

        dgMacros.Rows.RemoveAt(selectedIndex)
        dgMacros.Rows.Insert(selectedIndex + 1, selectedRow)
        dgMacros.Rows(selectedIndex + 1).Selected = True

        Dim CommandsbufferAfter As New Main.Commands
        CommandsbufferAfter = CurrentProfiles(CurrentProfileIndex).Commands(selectedIndex).Deepclone

        CurrentProfiles(CurrentProfileIndex).Commands(selectedIndex) = CurrentProfiles(CurrentProfileIndex).Commands(selectedIndex + 1).Deepclone
        CurrentProfiles(CurrentProfileIndex).Commands(selectedIndex + 1) = CommandsbufferAfter.Deepclone
    End Sub

    ''' <summary>
    ''' Toggles the selected macro as the profile's auto macro. AutoActivateMacro holds one GUID, so
    ''' choosing a new macro replaces any earlier one, and choosing the current one clears it to "".
    ''' </summary>
    Private Sub tsbAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAuto.Click
        If dgMacros.SelectedRows.Count = 0 Then Exit Sub
        If CurrentProfiles(CurrentProfileIndex).AutoActivateMacro = CurrentProfiles(CurrentProfileIndex).Commands(dgMacros.SelectedRows(0).Index).GUID Then
            CurrentProfiles(CurrentProfileIndex).AutoActivateMacro = ""
        Else
            CurrentProfiles(CurrentProfileIndex).AutoActivateMacro = CurrentProfiles(CurrentProfileIndex).Commands(dgMacros.SelectedRows(0).Index).GUID
        End If

        ' The rebuild shows or removes the "(Auto) " prefix on the affected rows.
        UpdateMacros()
    End Sub
End Class
