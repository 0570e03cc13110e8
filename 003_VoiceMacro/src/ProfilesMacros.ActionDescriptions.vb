' Turns a single macro action record into the one-line text a user sees for it. With the normal
' mode the text starts with an action name such as "Pause"; when only values are wanted, just the
' settings are shown. GetMacroActionDesc selects a branch by the action's numeric type code and
' builds the string from that type's sub-record. Most branches differ between the two modes only
' by the prefix, while several return fixed divider or explanatory text in value mode. Actions
' that point at another macro are resolved to readable names by scanning CurrentProfiles, with
' CurrentProfileIndex standing for "[Current profile]". Start/stop, minimize/restore and
' profile-name wording come from helpers on Profiles, and key names come from Main.KEYCODES_TEXT.
Imports System.IO
Imports System.Net.Mail
Imports System.Threading
Imports System.Xml.Serialization
Imports vmAPI
Imports Color = System.Drawing.Color
Imports Rectangle = System.Drawing.Rectangle
Imports Size = System.Drawing.Size

Partial Public Class ProfilesMacros
    Inherits Form

    ''' <summary>
    ''' Returns the description for one action. With onlyValues True, the action-name prefix is left
    ''' out, and some types return a different value-only phrase instead. RotateIndex is read only
    ''' by the rotate type (63) and is printed exactly as given, so the caller must supply the
    ''' position. Type codes with no branch here fall through to Case Else.
    ''' </summary>
    Public Function GetMacroActionDesc(MacroAction As Main.MacroAction, Optional onlyValues As Boolean = False, Optional RotateIndex As Integer = 0) As String
        ' Type codes above 1000 are described like the code 1000 lower, so 1003 gives the same
        ' text as a pause (3).
        If MacroAction.MacroType > 1000 Then MacroAction.MacroType -= 1000
        Select Case MacroAction.MacroType
            Case 1 'Keypress
                Dim tmpText As String = ""
                If onlyValues = False Then
                    ' The prefix is chosen by ClickDownUp: 1 means key down only, 2 means key up
                    ' only, and any other value means a full press.
                    If MacroAction.Keyboard.ClickDownUp = 1 Then
                        tmpText = "KeyDown: "
                    ElseIf MacroAction.Keyboard.ClickDownUp = 2 Then
                        tmpText = "KeyUp: "
                    Else
                        tmpText = "Key: "
                    End If
                End If
                ' Modifiers are appended in a fixed order, left-side keys first. Each is followed
                ' by " + " so the key name can follow directly.
                If MacroAction.Keyboard.Alt Then tmpText += "lAlt + "
                If MacroAction.Keyboard.lShift Then tmpText += "lShift + "
                If MacroAction.Keyboard.lCTRL Then tmpText += "lCTRL + "
                If MacroAction.Keyboard.LWin Then tmpText += "lWIN + "
                If MacroAction.Keyboard.ALTGR Then tmpText += "rAlt + "
                If MacroAction.Keyboard.rShift Then tmpText += "rShift + "
                If MacroAction.Keyboard.rCTRL Then tmpText += "rCTRL + "
                If MacroAction.Keyboard.RWin Then tmpText += "rWIN + "
                ' With no key set, the last three characters are cut, which after a modifier is
                ' its trailing " + ". For example, lShift alone with no key gives "Key: lShift"
                ' rather than "Key: lShift + ".
                If MacroAction.Keyboard.Key = Keys.None And tmpText.Length > 3 Then
                    tmpText = tmpText.Substring(0, tmpText.Length - 3)
                Else
                    ' Otherwise the key's display name is looked up in Main.KEYCODES_TEXT by key
                    ' code. For example, lCTRL plus a key gives "Key: lCTRL + " followed by that
                    ' key's text.
                    tmpText += Main.KEYCODES_TEXT(MacroAction.Keyboard.Key)
                End If
                ' In value mode there is no "Key: " prefix, so only the modifiers and key name
                ' remain.
                Return tmpText

            Case 2 'Mouse
                Dim tmpText As String = ""
                If onlyValues = False Then
                    tmpText = "MouseAction "
                End If
                ' Each part of the mouse description ends in ", " so that parts can be chained.
                ' The final separator is removed before returning.
                If MacroAction.Mouse.Move Then
                    tmpText += "MoveTo: x" & MacroAction.Mouse.Position.X & " y" & MacroAction.Mouse.Position.Y
                    If MacroAction.Mouse.RelativeToWindowPos Then
                        ' Corner codes 0 to 4 name the window reference point used for a relative
                        ' position.
                        Select Case MacroAction.Mouse.RelativePosCorner
                            Case 0
                                tmpText += " (TopLeft), "
                            Case 1
                                tmpText += " (TopRight), "
                            Case 2
                                tmpText += " (BtmLeft), "
                            Case 3
                                tmpText += " (BtmRight), "
                            Case 4
                                tmpText += " (Center), "
                        End Select
                    Else
                        tmpText += ", "
                    End If
                End If
                If MacroAction.Mouse.Click Then
                    ' The click count is shown only when it is above one, as a prefix such as "2x
                    ' " before the button parts.
                    If MacroAction.Mouse.Clicks > 1 Then tmpText += CStr(MacroAction.Mouse.Clicks) & "x "
                    ' Button fields use -1 for a full click, 1 for down and 2 for up. Other values
                    ' add no text for that button. Several buttons may appear in one action, each
                    ' as its own part.
                    If MacroAction.Mouse.lButton = -1 Then tmpText += "Click left, "
                    If MacroAction.Mouse.lButton = 1 Then tmpText += "Down left, "
                    If MacroAction.Mouse.lButton = 2 Then tmpText += "Up left, "
                    If MacroAction.Mouse.rButton = -1 Then tmpText += "Click right, "
                    If MacroAction.Mouse.rButton = 1 Then tmpText += "Down right, "
                    If MacroAction.Mouse.rButton = 2 Then tmpText += "Up right, "
                    If MacroAction.Mouse.mButton = -1 Then tmpText += "Click middle, "
                    If MacroAction.Mouse.mButton = 1 Then tmpText += "Down middle, "
                    If MacroAction.Mouse.mButton = 2 Then tmpText += "Up middle, "
                    If MacroAction.Mouse.xButton1 = -1 Then tmpText += "Click xButton1, "
                    If MacroAction.Mouse.xButton1 = 1 Then tmpText += "Down xButton1, "
                    If MacroAction.Mouse.xButton1 = 2 Then tmpText += "Up xButton1, "
                    If MacroAction.Mouse.xButton2 = -1 Then tmpText += "Click xButton2, "
                    If MacroAction.Mouse.xButton2 = 1 Then tmpText += "Down xButton2, "
                    If MacroAction.Mouse.xButton2 = 2 Then tmpText += "Up xButton2, "
                End If
                If MacroAction.Mouse.Scroll Then
                    ' The sign picks the direction word, and the printed number keeps its sign, so
                    ' a distance of -3 reads "Scroll down -3". A distance of zero adds nothing.
                    If MacroAction.Mouse.ScrollDistance > 0 Then
                        tmpText += "Scroll up " & CStr(MacroAction.Mouse.ScrollDistance) & ", "
                    ElseIf MacroAction.Mouse.ScrollDistance < 0 Then
                        tmpText += "Scroll down " & CStr(MacroAction.Mouse.ScrollDistance) & ", "
                    End If
                End If
                ' The return-pointer part is added after move, click and scroll, keeping the same
                ' ", " separator.
                If MacroAction.Mouse.ReturnToOldLocation Then tmpText += "Return Pointer, "
                ' Drops the trailing separator. For example, a move to 10,20 plus a single left
                ' click becomes "MouseAction MoveTo: x10 y20, Click left".
                If tmpText.EndsWith(", ") Then tmpText = tmpText.Substring(0, tmpText.Length - 2)
                Return tmpText

            Case 3 'Pause
                If onlyValues = False Then
                    ' The pause is stored in milliseconds and shown in seconds with three decimals
                    ' and a leading zero, in the current culture's number format. A value of 1500
                    ' gives "Pause (1.500 sec)" when the period is the decimal separator.
                    Return "Pause (" & FormatNumber(MacroAction.Pause / 1000, 3, TriState.True, TriState.UseDefault, TriState.UseDefault) & " sec)"
                Else
                    Return FormatNumber(MacroAction.Pause / 1000, 3, TriState.True, TriState.UseDefault, TriState.UseDefault) & " sec"
                End If

            Case 4 'Find Window and activate
                If onlyValues = False Then
                    Return "WindowToFront """ & MacroAction.FindWindowAndActivate & """"
                Else
                    ' In value mode an empty window name is shown as two quote characters, so the
                    ' entry is not blank.
                    If MacroAction.FindWindowAndActivate = "" Then
                        Return """"""
                    Else
                        Return MacroAction.FindWindowAndActivate
                    End If
                End If

            Case 5 'Listen Start / Stop
                If onlyValues = False Then
                    ' The start, stop or toggle wording for this type and the similar ones below
                    ' comes from Profiles.GetStartStopToggleText, applied to the stored setting.
                    Return "Listen " & Profiles.GetStartStopToggleText(MacroAction.StartStopListen)
                Else
                    Return Profiles.GetStartStopToggleText(MacroAction.StartStopListen)
                End If

            Case 6 'Execute Start / Stop
                If onlyValues = False Then
                    Return "Execute " & Profiles.GetStartStopToggleText(MacroAction.StartStopExecute)
                Else
                    Return Profiles.GetStartStopToggleText(MacroAction.StartStopExecute)
                End If

            Case 7 'AutoProfile Start / Stop
                If onlyValues = False Then
                    Return "AutoProfile " & Profiles.GetStartStopToggleText(MacroAction.StartStopAutoProfile)
                Else
                    Return Profiles.GetStartStopToggleText(MacroAction.StartStopAutoProfile)
                End If

            Case 8 'ShortCuts Start / Stop
                If onlyValues = False Then
                    Return "ShortCuts " & Profiles.GetStartStopToggleText(MacroAction.StartStopShortCuts)
                Else
                    Return Profiles.GetStartStopToggleText(MacroAction.StartStopShortCuts)
                End If

            Case 9 'Minimize /Restore VM
                If onlyValues = False Then
                    ' The minimize, restore or toggle wording comes from
                    ' Profiles.GetMinRestToggleText.
                    Return "VMWindow: " & Profiles.GetMinRestToggleText(MacroAction.MinRestToggleVM)
                Else
                    Return Profiles.GetMinRestToggleText(MacroAction.MinRestToggleVM)
                End If

            Case 10 'Abort ALL Macros
                If onlyValues = False Then
                    Return "Abort all macros"
                Else
                    Return "All macros"
                End If

            Case 11 'Close window
                If onlyValues = False Then
                    ' The full description always quotes the window name, even when it is empty.
                    Return "Close window """ & MacroAction.CloseWindow.WindowName & """"
                Else
                    If MacroAction.CloseWindow.WindowName = "" Then
                        Return """"""
                    Else
                        Return MacroAction.CloseWindow.WindowName
                    End If
                End If

            Case 12 'Wait for window
                If onlyValues = False Then
                    ' The timeout is converted from milliseconds to seconds with three decimals.
                    ' It is shown only when the wait is set to abort on timeout.
                    If MacroAction.WaitForWindow.AbortTimeOut Then
                        Return "WaitWindow """ & MacroAction.WaitForWindow.WindowName & """, Timeout: " & FormatNumber(MacroAction.WaitForWindow.Timeout / 1000, 3, TriState.True, TriState.UseDefault, TriState.UseDefault) & " sec"
                    Else
                        Return "WaitWindow """ & MacroAction.WaitForWindow.WindowName & """"
                    End If
                Else
                    If MacroAction.WaitForWindow.AbortTimeOut Then
                        If MacroAction.WaitForWindow.WindowName = "" Then
                            ' An empty window name with a timeout keeps the two-quote placeholder
                            ' ahead of the timeout part.
                            Return """"", Timeout: " & FormatNumber(MacroAction.WaitForWindow.Timeout / 1000, 3, TriState.True, TriState.UseDefault, TriState.UseDefault) & " sec"
                        Else
                            Return MacroAction.WaitForWindow.WindowName & ", Timeout: " & FormatNumber(MacroAction.WaitForWindow.Timeout / 1000, 3, TriState.True, TriState.UseDefault, TriState.UseDefault) & " sec"
                        End If
                    Else
                        If MacroAction.WaitForWindow.WindowName = "" Then
                            Return """"""
                        Else
                            Return MacroAction.WaitForWindow.WindowName
                        End If
                    End If
                End If

            Case 13 'Stop/ start scheduler
                If onlyValues = False Then
                    Return "Scheduler " & Profiles.GetStartStopToggleText(MacroAction.StartStopScheduler)
                Else
                    Return Profiles.GetStartStopToggleText(MacroAction.StartStopScheduler)
                End If

            Case 14 'Stop/ start ignore commands
                If onlyValues = False Then
                    Return "Ignore commands " & Profiles.GetStartStopToggleText(MacroAction.StartStopIgnoreCommands)
                Else
                    Return Profiles.GetStartStopToggleText(MacroAction.StartStopIgnoreCommands)
                End If

            Case 15 'Kill Process
                If onlyValues = False Then
                    Return "Kill Process """ & MacroAction.KillProcess.ProcessName & """"
                Else
                    ' Value mode returns the process name as stored, without the empty-name
                    ' placeholder used by the window types.
                    Return MacroAction.KillProcess.ProcessName
                End If

            Case 18 'Start/Stop Controllers
                If onlyValues = False Then
                    Return "Controllers " & Profiles.GetStartStopToggleText(MacroAction.StartStopControllers)
                Else
                    Return Profiles.GetStartStopToggleText(MacroAction.StartStopControllers)
                End If

            Case 19 'Change Engine
                If onlyValues = False Then
                    Return "ChangeEngine """ & MacroAction.ChangeEngine & """"
                Else
                    Return MacroAction.ChangeEngine
                End If

            Case 20 'Switch profile
                If onlyValues = False Then
                    ' The stored profile GUID is turned into a profile name by
                    ' Profiles.GetProfileNameFromGuid, searching CurrentProfiles.
                    Return "Switch profile """ & Profiles.GetProfileNameFromGuid(MacroAction.SwitchToProfile.ProfileGUID, CurrentProfiles) & """"
                Else
                    Return Profiles.GetProfileNameFromGuid(MacroAction.SwitchToProfile.ProfileGUID, CurrentProfiles)
                End If

            Case 21 'Abort this macro
                If onlyValues = False Then
                    Return "Abort this macro"
                Else
                    Return "This macro"
                End If

            Case 22 'Execute other macro
                ' Both names start as "Not found!" and keep that text when no profile or macro
                ' with the stored GUIDs is found.
                Dim tmpProfileName As String = "Not found!"
                Dim tmpMacroName As String = "Not found!"
                Dim tmpOptions As String = ""
                ' Option suffixes add up, so a synchronous single-instance call ends with ",
                ' (Synchron), (OneInstanceOnly)".
                If MacroAction.RunOtherMacro.Sync Then tmpOptions = ", (Synchron)"
                If MacroAction.RunOtherMacro.RunOnlyOneThread Then tmpOptions += ", (OneInstanceOnly)"
                ' A non-empty Variable takes precedence. The GUIDs are then not looked up, and
                ' only the variable text is shown, without the option suffixes.
                If MacroAction.RunOtherMacro.Variable = "" Then
                    ' The literal "[Current profile]" refers to whatever profile
                    ' CurrentProfileIndex selects. That same literal is used as the displayed
                    ' profile name.
                    If MacroAction.RunOtherMacro.ProfileGUID = "[Current profile]" Then
                        tmpProfileName = "[Current profile]"
                        If CurrentProfiles(CurrentProfileIndex).Commands IsNot Nothing AndAlso CurrentProfiles(CurrentProfileIndex).Commands.Count > 0 Then
                            For i As Integer = 0 To CurrentProfiles(CurrentProfileIndex).Commands.Length - 1
                                If CurrentProfiles(CurrentProfileIndex).Commands(i).GUID = MacroAction.RunOtherMacro.MacroGUID Then
                                    ' A non-empty command group is appended to the profile name in
                                    ' parentheses, for example "[Current profile](Combat)".
                                    If CurrentProfiles(CurrentProfileIndex).Commands(i).Group <> "" Then
                                        tmpProfileName += "(" & CurrentProfiles(CurrentProfileIndex).Commands(i).Group & ")"
                                    End If
                                    ' The macro's display name is taken from its recognition text
                                    ' through GetFirstString. The scan stops at the first command
                                    ' whose GUID matches.
                                    tmpMacroName = GetFirstString(CurrentProfiles(CurrentProfileIndex).Commands(i).RecocnitionText, False)
                                    Exit For
                                End If
                            Next
                        End If
                    Else
                        For i As Integer = 0 To CurrentProfiles.Length - 1
                            ' Empty slots in CurrentProfiles are skipped before their GUID is
                            ' compared.
                            If CurrentProfiles(i) <> Nothing Then
                                If CurrentProfiles(i).GUID = MacroAction.RunOtherMacro.ProfileGUID Then
                                    tmpProfileName = CurrentProfiles(i).ProfileName
                                    ' A matching profile with no commands ends the search. Its
                                    ' name is then shown with "Not found!" for the macro.
                                    If CurrentProfiles(i).Commands Is Nothing OrElse CurrentProfiles(i).Commands.Count = 0 Then Exit For
                                    For i2 As Integer = 0 To CurrentProfiles(i).Commands.Length - 1
                                        If CurrentProfiles(i).Commands(i2).GUID = MacroAction.RunOtherMacro.MacroGUID Then
                                            If CurrentProfiles(i).Commands(i2).Group <> "" Then
                                                tmpProfileName += "(" & CurrentProfiles(i).Commands(i2).Group & ")"
                                            End If
                                            tmpMacroName = GetFirstString(CurrentProfiles(i).Commands(i2).RecocnitionText, False)
                                            Exit For
                                        End If
                                    Next
                                    ' Only the first profile with the GUID is searched. The outer
                                    ' scan ends whether or not the macro was found in it.
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                    If onlyValues = False Then
                        ' The result has the form "RunOtherMacro: Profile(Group)/Macro" followed
                        ' by any option suffixes.
                        Return "RunOtherMacro: " & tmpProfileName & "/" & tmpMacroName & tmpOptions
                    Else
                        Return tmpProfileName & "/" & tmpMacroName & tmpOptions
                    End If
                Else
                    If onlyValues = False Then
                        Return "RunOtherMacro: " & MacroAction.RunOtherMacro.Variable
                    Else
                        Return MacroAction.RunOtherMacro.Variable
                    End If
                End If

            Case 23 'StopSound
                If onlyValues = False Then
                    Return "StopSound"
                Else
                    ' Value mode shows a divider line instead of a name, as do the other flow
                    ' markers further down.
                    Return "--------- stop sound here ----------"
                End If

            Case 25 'Change Target Window
                If onlyValues = False Then
                    Return "Change target window """ & MacroAction.ChangeTargetWindow.TargetWindow & """"
                Else
                    If MacroAction.ChangeTargetWindow.TargetWindow = "" Then
                        Return """"""
                    Else
                        Return MacroAction.ChangeTargetWindow.TargetWindow
                    End If
                End If

            Case 26 'Change window title
                ' The new title is quoted in the full description and returned as stored in value
                ' mode.
                If onlyValues = False Then
                    Return "Change window Title """ & MacroAction.ChangeWindowTitle.Title & """"
                Else
                    Return MacroAction.ChangeWindowTitle.Title
                End If

            Case 27 'Resize/ move window
                Dim tmpText As String = ""
                If onlyValues = False Then
                    tmpText = "ResizeMoveWin: "
                End If
                ' The window title is always quoted and followed by ", ", before any resize or
                ' move part.
                tmpText += """" & MacroAction.ResizeMoveWindow.WindowTitle & """, "
                If MacroAction.ResizeMoveWindow.Resize Then
                    tmpText += "Resize (" & MacroAction.ResizeMoveWindow.ResizeWidth & "x" & MacroAction.ResizeMoveWindow.ResizeHeight & ")"
                    ' The comma between the two parts is added only when a move follows, giving
                    ' for example "Resize (800x600), Move (0,0)".
                    If MacroAction.ResizeMoveWindow.Move Then tmpText += ", "
                End If
                If MacroAction.ResizeMoveWindow.Move Then
                    tmpText += "Move (" & MacroAction.ResizeMoveWindow.MoveX & "," & MacroAction.ResizeMoveWindow.MoveY & ")"
                End If
                Return tmpText

            Case 28 'Change Window decoration
                Dim tmpText As String = ""
                ' Style values other than normal, maximized and minimized add no text.
                If MacroAction.ChangeDisplayStyle.SetStyle Then
                    If MacroAction.ChangeDisplayStyle.Style = Main.DisplayStyles.NORMAL Then
                        tmpText += "Set Normal"
                    ElseIf MacroAction.ChangeDisplayStyle.Style = Main.DisplayStyles.MAXIMIZED Then
                        tmpText += "Maximize"
                    ElseIf MacroAction.ChangeDisplayStyle.Style = Main.DisplayStyles.MINIMIZED Then
                        tmpText += "Minimize"
                    End If
                End If
                If MacroAction.ChangeDisplayStyle.SetTransparency Then
                    ' Each later part is preceded by ", " only when something was already written,
                    ' so the list never starts with a separator.
                    If tmpText <> "" Then tmpText += ", "
                    tmpText += "Transparency to " & CStr(MacroAction.ChangeDisplayStyle.Transparency)
                End If
                If MacroAction.ChangeDisplayStyle.SetTopMost Then
                    If tmpText <> "" Then tmpText += ", "
                    If MacroAction.ChangeDisplayStyle.TopMost Then
                        tmpText += "Set TopMost"
                    Else
                        tmpText += "Unset TopMost"
                    End If
                End If
                If MacroAction.ChangeDisplayStyle.SetBorder Then
                    If tmpText <> "" Then tmpText += ", "
                    ' Border values other than hide, unhide and toggle add no text.
                    If MacroAction.ChangeDisplayStyle.Border = Main.BorderActions.HIDE Then
                        tmpText += "Hide Border"
                    ElseIf MacroAction.ChangeDisplayStyle.Border = Main.BorderActions.UNHIDE Then
                        tmpText += "Unhide Border"
                    ElseIf MacroAction.ChangeDisplayStyle.Border = Main.BorderActions.TOGGLE Then
                        tmpText += "Toggle Border"
                    End If
                End If
                If onlyValues = False Then
                    ' The target window title is appended in both modes, after the list of
                    ' changes.
                    Return "ChangeWin: " & tmpText & ", Window """ & MacroAction.ChangeDisplayStyle.WindowTitle & """"
                Else
                    Return tmpText & ", Window """ & MacroAction.ChangeDisplayStyle.WindowTitle & """"
                End If

            Case 30 'Block input
                Dim tmpText As String
                ' The stored flag maps directly to "On" or "Off".
                If MacroAction.BlockInput Then
                    tmpText = "On"
                Else
                    tmpText = "Off"
                End If
                If onlyValues = False Then
                    Return "BlockInput " & tmpText
                Else
                    Return tmpText
                End If

            Case 31 'Abort profiles macros
                If onlyValues = False Then
                    Return "Abort all profiles macros"
                Else
                    Return "All Profiles macros"
                End If

            Case 40 'SpeechToText
                If onlyValues = False Then
                    ' Only value mode gives details; the full description is just the bare action
                    ' name.
                    Return "SpeechToText"
                Else
                    Dim tmpText As String = ""
                    If MacroAction.SpeechToText.SpeechToTextFile <> "" Then
                        tmpText += "File: " & MacroAction.SpeechToText.SpeechToTextFile
                    End If
                    ' The phrases are reported as a count rather than listed, for example
                    ' "Phrases: 4".
                    If MacroAction.SpeechToText.ttsPhrases.Length > 0 Then
                        If tmpText <> "" Then tmpText += ", "
                        tmpText += "Phrases: " & MacroAction.SpeechToText.ttsPhrases.Length
                    End If
                    If MacroAction.SpeechToText.WriteAll Then
                        ' The write-all marker is added only after a file or phrase part, so it
                        ' never stands alone.
                        If tmpText <> "" Then tmpText += ", (Write all)"
                    End If
                    Return tmpText
                End If

            Case 45 'Write To Log File
                If onlyValues = False Then
                    ' The log text is shown as stored, after a "WriteToLog: " prefix in full mode.
                    Return "WriteToLog: " & MacroAction.WriteToLog.Text
                Else
                    Return MacroAction.WriteToLog.Text
                End If

            Case 50 'Open file action
                Dim tmpText As String = ""
                If onlyValues = False Then
                    ' WaitForExit adds a "(WaitExit)" marker before the file name in both modes.
                    If MacroAction.OpenFileAction.WaitForExit Then
                        tmpText += "Open (WaitExit) " & MacroAction.OpenFileAction.FileName
                    Else
                        tmpText += "Open " & MacroAction.OpenFileAction.FileName
                    End If

                Else
                    If MacroAction.OpenFileAction.WaitForExit Then
                        tmpText += "(WaitExit) " & MacroAction.OpenFileAction.FileName
                    Else
                        tmpText += MacroAction.OpenFileAction.FileName
                    End If
                End If
                ' Arguments are appended in both modes whenever present, after " / Args: ".
                If MacroAction.OpenFileAction.Arguments <> "" Then tmpText += " / Args: " & MacroAction.OpenFileAction.Arguments
                Return tmpText

            Case 53 'Play sound
                Dim tmpText As String = ""
                ' The synchronous marker is appended after the audio file name in either mode.
                If MacroAction.PlaySound.Sync Then tmpText = ", (Synchron)"
                If onlyValues = False Then
                    Return "PlaySound: " & MacroAction.PlaySound.AudioFile & tmpText
                Else
                    Return MacroAction.PlaySound.AudioFile & tmpText
                End If

            Case 54 'Speak text
                Dim tmpText As String = ""
                If MacroAction.SpeakText.Sync Then tmpText = ", (Synchron)"
                If onlyValues = False Then
                    ' Line breaks become spaces so the text fits on one line. vbCrLf is replaced
                    ' first, so a CR-LF pair yields one space rather than two. Value mode returns
                    ' the text unchanged.
                    Return "SpeakText """ & MacroAction.SpeakText.Text.Replace(vbCrLf, " ").Replace(Chr(13), " ").Replace(Chr(10), " ") & """" & tmpText
                Else
                    Return MacroAction.SpeakText.Text & tmpText
                End If

            Case 55 'Insert text
                Dim tmpText As String = ""
                ' Input-method markers come before the text, for example "(Use Keyboard),
                ' (Alternative), ".
                If MacroAction.InsertText.UseKeyboard Then tmpText = "(Use Keyboard), "
                If MacroAction.InsertText.UseAlternative Then
                    tmpText += "(Alternative), "
                End If
                If onlyValues = False Then
                    Return "InsertText """ & tmpText & MacroAction.InsertText.Text.Replace(vbCrLf, " ").Replace(Chr(13), " ").Replace(Chr(10), " ") & """"
                Else
                    Return tmpText & MacroAction.InsertText.Text
                End If

            Case 56 'Clipboard copy paste
                If onlyValues = False Then
                    ' A Clipboard value of 0 means copy; any other value is described as paste.
                    If MacroAction.Clipboard = 0 Then
                        Return "Clipboard Copy"
                    Else
                        Return "Clipboard Paste"
                    End If
                Else
                    If MacroAction.Clipboard = 0 Then
                        Return "Copy"
                    Else
                        Return "Paste"
                    End If
                End If

            Case 57 'Show dialog
                Dim tmpText As String = ""
                If MacroAction.ShowDialog.WaitForClose Then tmpText = "WaitForClose, "
                If MacroAction.ShowDialog.UseTimeOut Then
                    ' The timeout is stored in milliseconds and converted with CStr, with no fixed
                    ' number of decimals, so 2500 shows as "TimeOut: 2.5".
                    tmpText += "TimeOut: " & CStr(MacroAction.ShowDialog.Timeout / 1000) & ", "
                End If
                If onlyValues = False Then
                    ' Dialog text has its line breaks flattened in both modes, unlike the
                    ' speak-text and insert-text types.
                    Return "ShowDialog " & tmpText & MacroAction.ShowDialog.Title & ", " & MacroAction.ShowDialog.Text.Replace(vbCrLf, " ").Replace(Chr(13), " ").Replace(Chr(10), " ")
                Else
                    Return tmpText & MacroAction.ShowDialog.Title & ", " & MacroAction.ShowDialog.Text.Replace(vbCrLf, " ").Replace(Chr(13), " ").Replace(Chr(10), " ")
                End If

            Case 58 'Show OSD
                ' Without text elements, both modes return just "ShowOSD". This also keeps the
                ' lookup below from indexing an empty array.
                If MacroAction.ShowOSD.OSDTextElements Is Nothing Then Return "ShowOSD"
                If MacroAction.ShowOSD.OSDTextElements.Length = 0 Then Return "ShowOSD"
                If onlyValues = False Then
                    ' Only the first text element is shown, followed by "..." to hint that more
                    ' may follow.
                    Return "ShowOSD " & MacroAction.ShowOSD.OSDName & " (" & MacroAction.ShowOSD.OSDTextElements(0).Text & "...)"
                Else
                    Return MacroAction.ShowOSD.OSDName & " (" & MacroAction.ShowOSD.OSDTextElements(0).Text & "...)"
                End If

            Case 59 'Hide OSD
                If onlyValues = False Then
                    ' The stored hide setting is shown as is, after a "HideOSD: " prefix in full
                    ' mode.
                    Return "HideOSD: " & MacroAction.HideOSD
                Else
                    Return MacroAction.HideOSD
                End If

            Case 60 'Loop Start / end
                ' True marks a loop start; False marks a loop end.
                If MacroAction.LoopAction.LoopStartStop = True Then
                    Dim tmpLooptype As String
                    ' LoopCount is text. "0" means an endless loop, and a number gets an "x", so
                    ' "5" gives "Loop Start (5x)". Anything non-numeric is shown as stored.
                    If MacroAction.LoopAction.LoopCount = "0" Then
                        tmpLooptype = "infinite"
                    Else
                        If IsNumeric(MacroAction.LoopAction.LoopCount) Then
                            tmpLooptype = MacroAction.LoopAction.LoopCount & "x"
                        Else
                            tmpLooptype = MacroAction.LoopAction.LoopCount
                        End If
                    End If
                    If onlyValues = False Then
                        Return "Loop Start (" & tmpLooptype & ")"
                    Else
                        Return "Start (" & tmpLooptype & ")"
                    End If
                Else
                    If onlyValues = False Then
                        Return "Loop End"
                    Else
                        Return "End"
                    End If
                End If

            Case 61 'Comment
                ' An empty comment yields an empty string in both modes.
                If MacroAction.Comment = "" Then
                    Return ""
                Else
                    If onlyValues = False Then
                        Return "(" & MacroAction.Comment & ")"
                    Else
                        Return MacroAction.Comment
                    End If
                End If

            Case 62 'Toggle on/ off
                Dim tmpText As String
                ' Only 1 counts as on; every other stored value is described as off.
                If MacroAction.Toggle.ToggleOnOff = 1 Then
                    tmpText = "On"
                Else
                    tmpText = "Off"
                End If
                If onlyValues = False Then
                    Return "Toggle " & tmpText
                Else
                    Return tmpText
                End If

            Case 63 'Rotate action
                If onlyValues = False Then
                    ' The number comes from the RotateIndex argument, not from the action record.
                    Return "Rotate (" & CStr(RotateIndex) & ")"
                Else
                    Return CStr(RotateIndex)
                End If

            Case 64 'Reset all toggle / rotate actions
                If onlyValues = False Then
                    Return "Reset all Toggle/Rotate states"
                Else
                    Return "All Toggle/Rotate states"
                End If

            Case 65 'Rotate end
                If onlyValues = False Then
                    Return "RotateEnd"
                Else
                    Return "--------- continued below ----------"
                End If

            Case 66 'On Time Out
                If onlyValues = False Then
                    Return "OnTimeOut"
                Else
                    ' Value mode explains that the following actions run only after a timeout.
                    Return "(execute actions below if a timeout occured)"
                End If

            Case 67 'End On Time Out
                If onlyValues = False Then
                    Return "EndOnTimeOut"
                Else
                    Return "--------- continued below ----------"
                End If

            Case 68 'SetState
                Dim tmpAction As String = ""

                Dim tmpProfileName As String = "Not found!"
                Dim tmpMacroName As String = "Not found!"
                ' The macro lookup follows the same rules as for running another macro. "[Current
                ' profile]" uses CurrentProfileIndex, a group is appended in parentheses, and "Not
                ' found!" remains when nothing matches.
                If MacroAction.SetState.ProfileGUID = "[Current profile]" Then
                    tmpProfileName = "[Current profile]"
                    If CurrentProfiles(CurrentProfileIndex).Commands IsNot Nothing AndAlso CurrentProfiles(CurrentProfileIndex).Commands.Count > 0 Then
                        For i As Integer = 0 To CurrentProfiles(CurrentProfileIndex).Commands.Length - 1
                            If CurrentProfiles(CurrentProfileIndex).Commands(i).GUID = MacroAction.SetState.MacroGUID Then
                                If CurrentProfiles(CurrentProfileIndex).Commands(i).Group <> "" Then
                                    tmpProfileName += "(" & CurrentProfiles(CurrentProfileIndex).Commands(i).Group & ")"
                                End If
                                tmpMacroName = GetFirstString(CurrentProfiles(CurrentProfileIndex).Commands(i).RecocnitionText, False)
                                Exit For
                            End If
                        Next
                    End If
                Else
                    For i As Integer = 0 To CurrentProfiles.Length - 1
                        ' Only the first profile whose GUID matches is searched for the macro.
                        If CurrentProfiles(i).GUID = MacroAction.SetState.ProfileGUID Then
                            tmpProfileName = CurrentProfiles(i).ProfileName
                            If CurrentProfiles(i).Commands Is Nothing OrElse CurrentProfiles(i).Commands.Count = 0 Then Exit For
                            For i2 As Integer = 0 To CurrentProfiles(i).Commands.Length - 1
                                If CurrentProfiles(i).Commands(i2).GUID = MacroAction.SetState.MacroGUID Then
                                    If CurrentProfiles(i).Commands(i2).Group <> "" Then
                                        tmpProfileName += "(" & CurrentProfiles(i).Commands(i2).Group & ")"
                                    End If
                                    tmpMacroName = GetFirstString(CurrentProfiles(i).Commands(i2).RecocnitionText, False)
                                    Exit For
                                End If
                            Next
                            Exit For
                        End If
                    Next
                End If

                ' A toggle setting takes precedence over a rotate setting. With neither set, the
                ' action part is empty and the text ends in " >> ".
                If MacroAction.SetState.ToggleSet Then
                    ' ToggleOnOff 0 sets off, 1 sets on, and any other value toggles.
                    If MacroAction.SetState.ToggleOnOff = 0 Then
                        tmpAction = "Toggle: OFF"
                    ElseIf MacroAction.SetState.ToggleOnOff = 1 Then
                        tmpAction = "Toggle: ON"
                    Else
                        tmpAction = "Toggle: TOGGLE"
                    End If
                ElseIf MacroAction.SetState.RotateSet Then
                    tmpAction = "Set Rotate to " & CStr(MacroAction.SetState.RotateSetIndex)
                End If
                If onlyValues = False Then
                    ' The result has the form "SetState: Profile/Macro >> Toggle: ON".
                    Return "SetState: " & tmpProfileName & "/" & tmpMacroName & " >> " & tmpAction
                Else
                    Return tmpProfileName & "/" & tmpMacroName & " >> " & tmpAction
                End If

            Case 70 'WaitForPixel
                Dim tmpText As String = ""
                If onlyValues = False Then
                    tmpText = "WaitForPixel "
                End If
                tmpText += "x" & MacroAction.WaitForPixel.Position.X & ",y" & MacroAction.WaitForPixel.Position.Y
                ' Mouse-only capture replaces the window-corner information.
                If MacroAction.WaitForPixel.CaptureMouseOnly Then
                    tmpText += " (MouseOnly), "
                Else
                    If MacroAction.WaitForPixel.RelativeToWindowPos Then
                        Select Case MacroAction.WaitForPixel.RelativePosCorner
                            Case 0
                                tmpText += " (TopLeft), "
                            Case 1
                                tmpText += " (TopRight), "
                            Case 2
                                tmpText += " (BtmLeft), "
                            Case 3
                                tmpText += " (BtmRight), "
                            Case 4
                                tmpText += " (Center), "
                        End Select
                    Else
                        tmpText += ", "
                    End If
                End If
                ' The colour is listed as its red, green and blue components.
                tmpText += "Color: R=" & CStr(MacroAction.WaitForPixel.ColorRed) & " G=" & CStr(MacroAction.WaitForPixel.ColorGreen) & " B=" & CStr(MacroAction.WaitForPixel.ColorBlue) & ", "
                ' The timeout is stored in milliseconds and shown as seconds through CStr, with no
                ' fixed decimals.
                tmpText += "TimeOut: " & CStr(MacroAction.WaitForPixel.Timeout / 1000) & ", "
                tmpText += "Tolerance: " & CStr(MacroAction.WaitForPixel.Tolerance) & ", "
                ' The radius and the restricted pixel are shown one higher than stored, so a
                ' stored radius of 0 reads "Radius: 1".
                tmpText += "Radius: " & CStr(MacroAction.WaitForPixel.Radius + 1)
                ' RestrictXorY 1 restricts along X and 2 along Y. A value of 0, or any other
                ' value, adds nothing.
                If MacroAction.WaitForPixel.RestrictXorY > 0 Then
                    If MacroAction.WaitForPixel.RestrictXorY = 1 Then
                        tmpText += ", Restrict X: " & CStr(MacroAction.WaitForPixel.RestrictPixel + 1)
                    ElseIf MacroAction.WaitForPixel.RestrictXorY = 2 Then
                        tmpText += ", Restrict Y: " & CStr(MacroAction.WaitForPixel.RestrictPixel + 1)
                    End If
                End If
                ' Exactly one of Appear or Disappear is added, depending on WaitForDisappear.
                If MacroAction.WaitForPixel.WaitForDisappear = False Then
                    tmpText += ", Appear"
                End If
                If MacroAction.WaitForPixel.WaitForDisappear = True Then
                    tmpText += ", Disappear"
                End If
                If MacroAction.WaitForPixel.ExitLoop = True Then
                    tmpText += ", ExitLoop"
                End If
                Return tmpText

            Case 80 'Get KeyState
                Dim tmpText As String = ""
                If onlyValues = False Then
                    tmpText = "GetKeyState "
                End If
                ' The "(Toggle) " marker goes before the key part when GetToggle is set.
                If MacroAction.GetKeyState.GetToggle Then tmpText += "(Toggle) "
                ' The key is shown through its ToString text, followed by the configured variable
                ' name.
                tmpText += "Key: " & MacroAction.GetKeyState.Key.ToString & ", Variable: " & MacroAction.GetKeyState.VariableName
                If MacroAction.GetKeyState.WaitForKey Then tmpText += ", WaitForKey"
                Return tmpText

            Case 81 'Send VirtualKeys
                If onlyValues = False Then
                    Return "SendVirtualKeys"
                Else
                    ' Full mode shows only the action name. Value mode adds the key codes, and
                    ' adds the target window only when sending to another window.
                    If MacroAction.SendVirtualKeys.SendToAnotherWindow Then
                        Return "SendVirtualKeys: " & MacroAction.SendVirtualKeys.KeyCodes & ", TargetWindow: " & MacroAction.SendVirtualKeys.TargetWindow
                    Else
                        Return "SendVirtualKeys: " & MacroAction.SendVirtualKeys.KeyCodes
                    End If
                End If

            Case 90 'ShowUI
                If onlyValues = False Then
                    Return "ShowUI"
                Else
                    ' Value mode includes the UI text after a "ShowUI: " prefix.
                    Return "ShowUI: " & MacroAction.ShowUI.UIText
                End If

            Case 100 'Label for goto
                If onlyValues = False Then
                    Return "Label """ & MacroAction.Label & """"
                Else
                    ' In value mode a label is shown with a trailing colon; an empty label gives
                    ' an empty string.
                    If MacroAction.Label <> "" Then
                        Return MacroAction.Label & ":"
                    Else
                        Return ""
                    End If
                End If

            Case 101 'Goto Label
                If onlyValues = False Then
                    ' The target label is quoted in full mode and returned as stored in value
                    ' mode.
                    Return "Goto """ & MacroAction.GotoLabel & """"
                Else
                    Return MacroAction.GotoLabel
                End If

            Case 102 'Exit Macro
                If onlyValues = False Then
                    Return "ExitMacro"
                Else
                    Return "--------- exit macro here ----------"
                End If

            Case 103 'Exit Loop
                If onlyValues = False Then
                    Return "ExitLoop"
                Else
                    Return "---------- exit loop here ----------"
                End If

            Case 104 'Continue Loop
                If onlyValues = False Then
                    Return "Continue"
                Else
                    Return "---- continue loop/repeat here -----"
                End If

            Case 120 'If
                ' If and ElseIf share one type code, and IfOrElseIf True gives "If". These
                ' condition branches return the same text in both modes.
                If MacroAction.IfElseIf.IfOrElseIf = True Then
                    Return "If " & MacroAction.IfElseIf.Condition
                Else
                    Return "ElseIf " & MacroAction.IfElseIf.Condition
                End If

            Case 121 'Else
                Return "Else"

            Case 122 'EndIf
                Return "EndIf"

            Case 150 'Send to plugin
                Dim tmpText As String = ""
                ' The plugin name comes first, and each non-empty parameter is appended with ", ",
                ' so empty parameters leave no gap. For example, "SendToPlugin MyPlugin, a, c"
                ' results when Param2 is empty.
                If MacroAction.SendToPlugin.Synch = True Then tmpText = ", (Synchron)"
                Dim tmpParams As String = MacroAction.SendToPlugin.PluginName

                If MacroAction.SendToPlugin.Param1 <> "" Then tmpParams += ", " & MacroAction.SendToPlugin.Param1
                If MacroAction.SendToPlugin.Param2 <> "" Then tmpParams += ", " & MacroAction.SendToPlugin.Param2
                If MacroAction.SendToPlugin.Param3 <> "" Then tmpParams += ", " & MacroAction.SendToPlugin.Param3
                If onlyValues = False Then
                    Return "SendToPlugin " & tmpParams & tmpText
                Else
                    Return tmpParams & tmpText
                End If

            Case 200 'Set variable
                If onlyValues = False Then
                    ' The variable is shown as "Name = Value", with the value as stored.
                    Return "SetVariable " & MacroAction.SetVariable.Name & " = " & MacroAction.SetVariable.Value
                Else
                    Return MacroAction.SetVariable.Name & " = " & MacroAction.SetVariable.Value
                End If

            Case Else
                ' Any code without a branch here, including gaps such as 16, 17 or 24, gives
                ' "Version error!".
                Return "Version error!"
        End Select
    End Function

End Class
