' Rebuilds the macro editor's view of the command being edited: it copies the settings of
' CurrentCommand into the form's check boxes and text boxes and redraws dgSubComds with one row
' per macro action, a type label in the first column and a description in the second. While the
' rows are drawn, running counts of open loops and open conditions set how far each description is
' indented and which rows get the loop color, and a separate counter numbers Rotate actions. The
' grid's scroll position, cursor and selection are captured before the rows are cleared and
' restored afterwards. An optional mode first moves the newest action, stored at the end of the
' action array, up to just below the selected row.
Imports System.IO, System.Text.RegularExpressions, System.Threading

Partial Public Class AddMacro
    Inherits Form

    ''' <summary>
    ''' Call this after any change to CurrentCommand, because the grid is only a rendering of
    ''' MacroActions and is rebuilt from scratch each time. MoveLastToCurrent expects a new action
    ''' to have just been appended to MacroActions while the grid still shows the old rows.
    ''' StayAtActive only has an effect together with it, and keeps the cursor on the originally
    ''' selected row instead of the inserted one.
    ''' </summary>
    Public Sub UpdateMe(Optional MoveLastToCurrent As Boolean = False, Optional StayAtActive As Boolean = False)
        FindDuplicateHotkeys()
        Dim Val As Integer
        Dim CurrendRow As Integer
        Dim fsrow As Integer

        Dim SelRows() As Integer
        Dim LineNumber As Integer
        Dim Loops As Integer
        Dim IFs As Integer
        ' Val counts active schedulers. It stays 0 when the list is Nothing or none is active, so
        ' the field falls back to None; with 2 of 5 active it shows "2 active (of 5)".
        If CurrentCommand.Schedulers IsNot Nothing Then
            For X As Integer = 0 To CurrentCommand.Schedulers.Count - 1
                If CurrentCommand.Schedulers(X).Active Then Val = Val + 1
            Next
            If Val > 0 Then txtScheduler.Text = Val & " active (of " & CurrentCommand.Schedulers.Count & ")"
        End If
        If Val = 0 Then txtScheduler.Text = "None"
        ' Scroll position, cursor row and selection must be read now, before Rows.Clear below
        ' wipes them. LineNumber stays -1 when there is no current cell.
        fsrow = dgSubComds.FirstDisplayedScrollingRowIndex
        SelRows = Nothing
        LineNumber = -1
        If dgSubComds.CurrentCell IsNot Nothing Then LineNumber = dgSubComds.CurrentCell.RowIndex
        If dgSubComds.Rows.Count > 0 Then
            ' CurrendRow stays 0 when nothing is selected, so a later restore falls back to the
            ' first row.
            If dgSubComds.SelectedRows.Count > 0 Then CurrendRow = dgSubComds.SelectedRows(0).Index

            ' The indexes of every selected row are gathered in ascending order so that a
            ' multi-row selection survives the rebuild. In MoveLastToCurrent mode SelRows stays
            ' Nothing, so the selection goes to the inserted action instead.
            If dgSubComds.SelectedRows.Count > 0 And MoveLastToCurrent = False Then
                ReDim SelRows(dgSubComds.SelectedRows.Count - 1)
                Dim SelCount As Integer = 0
                For I As Integer = 0 To dgSubComds.Rows.Count - 1
                    If dgSubComds.Rows.Item(I).Selected Then
                        SelRows(SelCount) = I
                        SelCount = SelCount + 1
                    End If
                Next
            End If
        End If

        ' The target slot is the row after the selection, and the saved scroll offset is advanced
        ' by one as well.
        If MoveLastToCurrent Then
            CurrendRow = CurrendRow + 1
            fsrow = fsrow + 1
            ' This uses the old grid's row count, which is one less than MacroActions.Length. When
            ' the last row was selected, the target equals that count and the check fails, so the
            ' new action simply stays at the end, which is already right after the selection.
            If CurrendRow >= 0 And CurrendRow < dgSubComds.Rows.Count Then 'add the new item
                Dim MovUpTo As Integer = CurrendRow
                Dim LastAction As New Main.MacroAction
                LastAction = CurrentCommand.MacroActions(CurrentCommand.MacroActions.Length - 1)
                'move up the new item
                For ThisCommand As Integer = CurrentCommand.MacroActions.Length - 1 To MovUpTo Step -1
                    CurrentCommand.MacroActions(ThisCommand) = CurrentCommand.MacroActions(ThisCommand - 1)
                Next
                CurrentCommand.MacroActions(MovUpTo) = LastAction
            End If

            ' Undoing the two offsets leaves the cursor and scroll on the row that was selected,
            ' while the action array keeps the insertion.
            If StayAtActive Then
                CurrendRow = CurrendRow - 1
                fsrow = fsrow - 1
            End If
            ' LineNumber follows the target row so the cursor restore below lands there rather
            ' than on the cell that was current before.
            LineNumber = CurrendRow
        End If
        dgSubComds.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgSubComds.ReadOnly = True
        txtRecocnitionText.Text = CurrentCommand.RecocnitionText
        cbVoiceActivated.Checked = CurrentCommand.UseRecognition
        cbShortcut.Checked = CurrentCommand.UseShortCut
        cbScheduler.Checked = CurrentCommand.UseScheduler
        cbRepeatMacro.Checked = CurrentCommand.Repeat
        nudRepeatCount.Value = CurrentCommand.RepeatCount
        cbOnlyIfTargetWinActive.Checked = CurrentCommand.OnlyIfTargetWinActive
        cbActivateTargetWin.Checked = CurrentCommand.ActivateTargetWin
        txtShortCut.Text = ProfilesMacros.GetShortCutDesc(CurrentCommand.ShortCut, True)

        cbController.Checked = CurrentCommand.UseController
        txtController.Text = ProfilesMacros.GetControllerDesc(CurrentCommand.Controller, True)
        txtDescription.Text = CurrentCommand.Description
        cbIgnoreAffixes.Checked = CurrentCommand.IgnoreGroupAffixes
        If CurrentCommand.Group <> "" Then
            cbGroup.Text = CurrentCommand.Group
        Else
            cbGroup.Text = ""
        End If
        cbOnlyOneThread.Checked = CurrentCommand.OnlyOneThread
        ' All rows are discarded and rebuilt here. The selection and scroll values captured above
        ' are the only link to the previous display.
        dgSubComds.Rows.Clear()
        ' Exiting here leaves the grid empty and skips the selection restore. Layout has not been
        ' suspended yet, so nothing needs resuming.
        If CurrentCommand.MacroActions Is Nothing Then Exit Sub 'the macro is empty, nothing more to do
        Loops = 0
        IFs = 0
        ' Both suspensions stay in force until the two resume calls at the end of the method. Any
        ' new exit path added between here and there must also resume them.
        dgSubComds.SuspendLayout()
        Modules.SuspendControl(dgSubComds)

        ' RotateCount numbers Rotate actions in order of appearance: the first Rotate row's
        ' description is built with 1, the second with 2, and so on. Every other type passes 0.
        Dim RotateCount As Integer = 0
        ' Loops and IFs are running nesting depths kept while walking the actions top to bottom.
        ' Each row's indentation, four spaces per level, is computed from their values at that
        ' row.
        For Each MacroAction In CurrentCommand.MacroActions
            Select Case MacroAction.MacroType
                Case 1
                    dgSubComds.Rows.Add({"Keyboard"})
                    ' Each case adds a row whose first column names the action type, then fills
                    ' the second column of that same last row with the description from
                    ' GetMacroActionDesc. Only Keyboard rows and inactive rows pass False as the
                    ' second argument.
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, False, 0)
                Case 2
                    dgSubComds.Rows.Add({"Mouse"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 3
                    dgSubComds.Rows.Add({"Pause"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 4
                    dgSubComds.Rows.Add({"WindowToFront"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 5
                    dgSubComds.Rows.Add({"Listen"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 6
                    dgSubComds.Rows.Add({"Execute"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 7
                    dgSubComds.Rows.Add({"AutoProfile"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 8
                    dgSubComds.Rows.Add({"ShortCuts"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 9
                    dgSubComds.Rows.Add({"VMWindow"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 10
                    dgSubComds.Rows.Add({"Abort"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 11
                    dgSubComds.Rows.Add({"CloseWindow"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 12
                    dgSubComds.Rows.Add({"WaitWindow"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 13
                    dgSubComds.Rows.Add({"Scheduler"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 14
                    dgSubComds.Rows.Add({"IgnoreCommands"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 15
                    dgSubComds.Rows.Add({"KillProcess"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 18
                    dgSubComds.Rows.Add({"Controllers"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 19
                    dgSubComds.Rows.Add({"ChangeEngine"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 20
                    dgSubComds.Rows.Add({"SwitchProfile"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 21
                    dgSubComds.Rows.Add({"Abort"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 22
                    dgSubComds.Rows.Add({"RunOtherMacro"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 23
                    dgSubComds.Rows.Add({"StopSound"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 25
                    dgSubComds.Rows.Add({"ChgTargetWin"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 26
                    dgSubComds.Rows.Add({"SetWinTitle"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 27
                    dgSubComds.Rows.Add({"Window"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 28
                    dgSubComds.Rows.Add({"Window"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 30
                    dgSubComds.Rows.Add({"BlockInput"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 31
                    dgSubComds.Rows.Add({"Abort"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 40
                    dgSubComds.Rows.Add({"SpeechToText"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 45
                    dgSubComds.Rows.Add({"WriteToLog"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 50
                    dgSubComds.Rows.Add({"FileOpen"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 53
                    dgSubComds.Rows.Add({"PlaySound"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 54
                    dgSubComds.Rows.Add({"SpeakText"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 55
                    dgSubComds.Rows.Add({"InsertText"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 56
                    dgSubComds.Rows.Add({"Clipboard"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 57
                    dgSubComds.Rows.Add({"ShowDialog"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 58
                    dgSubComds.Rows.Add({"ShowOSD"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 59
                    dgSubComds.Rows.Add({"HideOSD"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 60
                    dgSubComds.Rows.Add({"Loop"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                    ' A loop start only raises the depth here. Its coloring and numbered prefix
                    ' come from the shared block after the Select, where Loops is already the new
                    ' level: a first loop start gets "1_" with no spaces, and a nested one gets
                    ' four spaces and "2_".
                    If MacroAction.LoopAction.LoopStartStop Then
                        Loops = Loops + 1
                    Else
                        ' A loop end is finished entirely inside this case and skips the shared
                        ' indentation block through Continue For, so it adds the condition depth
                        ' itself.
                        dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Style.BackColor = Main.dmLoopsColor
                        Dim tLoops As Integer = Loops - 1
                        If tLoops < 0 Then tLoops = 0 ' for good looking, in some cases the loop end will remain implented 1 time less, then this is for the begin loop position
                        Dim tIfs As Integer = IFs
                        If tIfs < 0 Then tIfs = 0
                        ' The end row is indented one level less than the actions inside the loop,
                        ' which matches its start row, and it carries the same number. For
                        ' example, with Loops 2 and IFs 0 it gets four spaces and "2_", and the
                        ' depth then drops to 1. Both depths are clamped at zero so StrDup never
                        ' receives a negative count.
                        dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = StrDup(((tLoops) + (tIfs)) * 4, " ") & Loops & "_" & dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value
                        Loops = Loops - 1
                        dgSubComds.Item(0, dgSubComds.Rows.Count - 1).Style.BackColor = Main.dmAlterNateDGVColor
                        ' Column 0 is colored here because Continue For skips the shared step that
                        ' colors it for every other row.
                        Continue For
                    End If ' LoopAction.LoopStartStop Then
                Case 61
                    dgSubComds.Rows.Add({"Comment"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Style.BackColor = Main.dmCommentsColor
                Case 62
                    dgSubComds.Rows.Add({"Toggle"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                    ' A ToggleOnOff of 1 gets a light green background and any other value gets
                    ' orange. Because a background is then set, toggle rows inside a loop keep
                    ' this color and get no loop indentation.
                    If MacroAction.Toggle.ToggleOnOff = 1 Then
                        dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Style.BackColor = Color.FromArgb(255, 128, 255, 128)
                    Else
                        dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Style.BackColor = Color.Orange
                    End If
                Case 63
                    dgSubComds.Rows.Add({"Rotate"})
                    RotateCount = RotateCount + 1
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, RotateCount)
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Style.BackColor = Main.dmRotateColor
                Case 64
                    dgSubComds.Rows.Add({"Reset"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 65
                    dgSubComds.Rows.Add({"RotateEnd"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Style.BackColor = Main.dmRotateColor
                Case 66
                    dgSubComds.Rows.Add({"OnTimeOut"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Style.BackColor = Main.dmBreakersColor
                Case 67
                    dgSubComds.Rows.Add({"EndOnTimeOut"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Style.BackColor = Main.dmBreakersColor
                Case 68
                    dgSubComds.Rows.Add({"SetState"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 70
                    dgSubComds.Rows.Add({"WaitForPixel"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 80
                    dgSubComds.Rows.Add({"GetKeyState"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 81
                    dgSubComds.Rows.Add({"SendVirtualKeys"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 90
                    dgSubComds.Rows.Add({"ShowUI"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 100
                    dgSubComds.Rows.Add({"Label"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Style.Font = New Font("Tahoma", 8, FontStyle.Bold)
                Case 101
                    dgSubComds.Rows.Add({"Goto"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Style.ForeColor = Color.Red
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Style.Font = New Font("Tahoma", 8, FontStyle.Bold)
                Case 102
                    dgSubComds.Rows.Add({"ExitMacro"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Style.BackColor = Main.dmBreakersColor
                Case 103
                    dgSubComds.Rows.Add({"ExitLoop"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Style.BackColor = Main.dmBreakersColor
                Case 104
                    dgSubComds.Rows.Add({"Continue"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Style.BackColor = Main.dmBreakersColor
                Case 120
                    ' Only an action with IfOrElseIf set opens a new condition level. A 120 action
                    ' without it, and any 121 action, leave the depth unchanged.
                    If MacroAction.IfElseIf.IfOrElseIf Then IFs = IFs + 1
                    dgSubComds.Rows.Add({"Condition"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Style.ForeColor = Main.dmConditionalColor
                Case 121
                    dgSubComds.Rows.Add({"Condition"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Style.ForeColor = Main.dmConditionalColor
                Case 122
                    ' Code 122 closes a level before its row is drawn, so the row is indented at
                    ' the level outside the closed block. For example, it gets no spaces when it
                    ' closes the only open condition.
                    IFs = IFs - 1
                    dgSubComds.Rows.Add({"Condition"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Style.ForeColor = Main.dmConditionalColor
                Case 150
                    dgSubComds.Rows.Add({"SendToPlugin"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                Case 200
                    dgSubComds.Rows.Add({"SetVariable"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(MacroAction, True, 0)
                ' Type codes above 1000 mark inactive actions. The base type is recovered by
                ' subtracting 1000 so the description is built as for the active action, and the
                ' row is grayed. A code of exactly 1000 is not above the limit and falls to the
                ' error row.
                Case Is > 1000
                    Dim InactiveAction As Main.MacroAction = MacroAction
                    InactiveAction.MacroType -= 1000
                    dgSubComds.Rows.Add({"[INACTIVE]"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = ProfilesMacros.GetMacroActionDesc(InactiveAction, False, 0)
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Style.ForeColor = Color.Gray
                    ' Adding 1000 back returns the type code to its inactive value after the
                    ' description call.
                    InactiveAction.MacroType += 1000
                ' Unknown type codes, including gaps such as 16, 17, 24 or 29, get an error row
                ' with a salmon background.
                Case Else
                    dgSubComds.Rows.Add({"ERROR!"})
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = "Action not supported, please download latest version of VoiceMacro!"
                    dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Style.BackColor = Color.LightSalmon
            End Select
            ' This runs for every row except loop ends, which colored column 0 themselves before
            ' Continue For.
            dgSubComds.Item(0, dgSubComds.Rows.Count - 1).Style.BackColor = Main.dmAlterNateDGVColor
            ' Inside a loop, only rows with no background of their own get the loop color and loop
            ' indentation; comments, toggles, rotates, breakers and error rows are left as they
            ' are. Comparing with Nothing tests for the default empty color, meaning no background
            ' was set.
            If Loops > 0 And dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Style.BackColor = Nothing Then
                dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Style.BackColor = Main.dmLoopsColor
                ' Label rows get the loop color but no loop indentation.
                If MacroAction.MacroType <> 100 Then ' for good looking, for LABEL, in case if the last action of the loop was LABEL
                    ' An active loop start sits one level out from its body and gets the
                    ' loop-number prefix. All other rows are indented at the full depth; with
                    ' Loops 2, a body action gets eight spaces.
                    If MacroAction.LoopAction.LoopStartStop And MacroAction.MacroType < 1000 Then
                        dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = StrDup(((Loops - 1) * 4), " ") & Loops & "_" & dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value
                    Else
                        dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = StrDup(((Loops) * 4), " ") & dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value
                    End If
                End If
            End If

            ' Condition indentation is added on top of any loop indentation. Comments and labels
            ' are not indented by conditions.
            If IFs > 0 Then
                If MacroAction.MacroType <> 61 And MacroAction.MacroType <> 100 Then ' for good looking, comments are not idented inside if
                    ' Codes 120 and 121 line up one level out from the actions under them, while
                    ' those actions are indented at the full depth. With IFs 1, the 120 row gets
                    ' no spaces and the actions below it get four.
                    If MacroAction.MacroType = 120 Or MacroAction.MacroType = 121 Then
                        dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = StrDup(((IFs - 1) * 4), " ") & dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value
                    Else
                        dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value = StrDup(((IFs) * 4), " ") & dgSubComds.Item(1, dgSubComds.Rows.Count - 1).Value
                    End If
                End If
            End If
        Next
        ' The saved scroll row is clamped to the rebuilt row count, so 10 with 5 rows becomes 4.
        ' With no rows it ends at -1 and the scroll position is left alone.
        If fsrow < 0 Then fsrow = 0
        If fsrow > dgSubComds.Rows.Count - 1 Then fsrow = dgSubComds.Rows.Count - 1
        If fsrow > -1 Then dgSubComds.FirstDisplayedScrollingRowIndex = fsrow
        dgSubComds.ClearSelection()
        ' Restoring the saved indexes reselects the same positions, not the same actions. Indexes
        ' past the new end are skipped.
        If SelRows IsNot Nothing Then
            For SelCount As Integer = 0 To SelRows.Count - 1
                If SelRows(SelCount) < dgSubComds.Rows.Count Then dgSubComds.Rows(SelRows(SelCount)).Selected = True
            Next
        Else
            ' Without a saved multi-selection, the single row CurrendRow is selected, or row 0
            ' when CurrendRow lies past the end.
            If CurrendRow < dgSubComds.Rows.Count Then
                dgSubComds.Rows(CurrendRow).Selected = True
                dgSubComds.CurrentCell = dgSubComds.Rows(CurrendRow).Cells(0)
            Else
                If dgSubComds.Rows.Count > 0 Then
                    dgSubComds.Rows(0).Selected = True
                    dgSubComds.CurrentCell = dgSubComds.Rows(0).Cells(0)
                End If
            End If
            ' The empty Then branch keeps LineNumber when it is in range and otherwise pulls it
            ' back to the last row. It remains -1 when no cell was current, and then the cursor is
            ' not moved.
            If LineNumber < dgSubComds.Rows.Count Then Else LineNumber = dgSubComds.Rows.Count - 1
            If LineNumber > -1 Then dgSubComds.CurrentCell = dgSubComds.Item(1, LineNumber)
        End If
        ' When no multi-selection was saved, this line has the last word on the cursor and moves
        ' it to column 1 of CurrendRow. In MoveLastToCurrent mode that is the inserted row, or the
        ' original row when StayAtActive is set.
        If CurrendRow < dgSubComds.Rows.Count And SelRows Is Nothing Then dgSubComds.CurrentCell = dgSubComds.Item(1, CurrendRow)
        ' After this, a non-empty grid always has at least one selected row.
        If dgSubComds.SelectedRows.Count = 0 Then If dgSubComds.Rows.Count > 0 Then dgSubComds.Rows(0).Selected = True
        ' These match the two suspend calls made before the rows were added.
        dgSubComds.ResumeLayout()
        Modules.ResumeControl(dgSubComds)
    End Sub

End Class
