' Writes the current profile to an XML file the user picks: the whole profile, or with Shift held
' only the macros whose grid rows are selected. A single Click handler builds the XML by hand, one
' line at a time, through a UTF-8 StreamWriter. It writes profile settings first, then groups,
' then each command with its shortcut, controller, schedulers, flags and actions, where each
' action's MacroType picks which payload element follows. It reads shared form state
' (CurrentProfiles, CurrentProfileIndex, the dgMacros grid and SaveFileDialog) and the application
' config in Main._AppConfig, whose ImportExportDir it updates. An existing target file is renamed
' to a backup first, deleted after a successful write, and put back if writing throws.
Imports System.Text
Imports System.Windows.Forms

Partial Public Class ProfilesMacros
    Inherits System.Windows.Forms.Form

#Region "Import/Export"

    ''' <summary>
    ''' Runs when the Export button is clicked. It checks that the current profile has commands,
    ''' decides between full and selected-only export, asks for a target path, then streams the
    ''' profile out as XML. Every element goes through exportStream.WriteLine, so each tag sits on
    ''' its own line and nesting shows only in the leading spaces inside the string literals; the
    ''' structure of the file is carried by the tags alone.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click

        ' Stays False for a full export. It becomes True only when Shift is held and at least one
        ' grid row is selected, and from then on both the group loop and the command loop filter
        ' against dgMacros.SelectedRows.
        Dim selected As Boolean = False
        ' Precondition: the current profile must have at least one command. A profile whose
        ' Commands is Nothing or empty gets a message and no dialog, so no file is created or
        ' renamed. Because of this early exit, the later Commands IsNot Nothing test always
        ' passes.
        If CurrentProfiles(CurrentProfileIndex).Commands Is Nothing OrElse CurrentProfiles(CurrentProfileIndex).Commands.Count = 0 Then
            MsgBox("No macros!", MsgBoxStyle.Information, "VoiceMacro - Error!")
            Exit Sub
        End If
        ' ModifierKeys is read late-bound through sender and compared exactly with Keys.Shift, so
        ' only Shift on its own switches to selected-only export. Shift together with Ctrl or Alt
        ' gives a different combined value and exports the whole profile.
        If sender.ModifierKeys = Keys.Shift Then
            ' With Shift held but no row selected there is nothing to filter by, so the handler
            ' stops before the dialog opens rather than writing a file with profile data and no
            ' macros.
            If dgMacros.SelectedRows.Count = 0 Then
                MsgBox("No macros selected!", MsgBoxStyle.Information, "VoiceMacro - Error!")
                Exit Sub
            Else
                selected = True
            End If
        End If

        ' The start folder is set only while the dialog has none. On the first export in this
        ' form's lifetime it is the remembered ImportExportDir, or the startup path when that
        ' setting is empty. Afterwards the dialog keeps the folder it last used and these lines no
        ' longer change it.
        If SaveFileDialog.InitialDirectory = "" Then
            If Main._AppConfig.ImportExportDir <> "" Then
                SaveFileDialog.InitialDirectory = Main._AppConfig.ImportExportDir
            Else
                SaveFileDialog.InitialDirectory = Main.MyStartupPath
            End If
        End If
        ' The proposed file name is the profile's name, which the user can change in the dialog
        ' before confirming.
        SaveFileDialog.FileName = CurrentProfiles(CurrentProfileIndex).ProfileName
        ' Shown modal to this form. Any result other than OK, such as Cancel or closing the
        ' dialog, skips the whole write and goes straight to the focus call at the end.
        Dim Result As DialogResult = SaveFileDialog.ShowDialog(Me)
        If Result = DialogResult.OK Then
            ' The chosen folder is remembered before anything is written, so it is kept for the
            ' next export or import even when the write below fails.
            Main._AppConfig.ImportExportDir = IO.Path.GetDirectoryName(SaveFileDialog.FileName)
            'Export!
            If IO.File.Exists(SaveFileDialog.FileName) Then
                ' The old file is kept by appending "bak" directly to the full name, with no dot:
                ' C:\x\Game.xml becomes C:\x\Game.xmlbak. A backup left from an earlier run is
                ' deleted first, because Rename fails when the new name already exists.
                If IO.File.Exists(SaveFileDialog.FileName & "bak") Then FileSystem.Kill(SaveFileDialog.FileName & "bak")
                ' After this rename the target path is free, so the FileStream below creates a
                ' fresh file instead of overwriting the old one in place. The old content survives
                ' in the backup until the write has succeeded.
                FileSystem.Rename(SaveFileDialog.FileName, SaveFileDialog.FileName & "bak")
            End If
            ' FileMode.Create makes a new file, or truncates one of that name. Both stream and
            ' exportStream are assigned before the Try starts, so whenever the Try runs the Catch
            ' can close them and remove the partial file.
            Dim stream = New IO.FileStream(SaveFileDialog.FileName, IO.FileMode.Create, IO.FileAccess.Write)
            ' UTF-8 here matches the encoding named in the XML declaration written first. With
            ' Encoding.UTF8 the StreamWriter also writes a byte order mark at the start of the
            ' file.
            Dim exportStream As New IO.StreamWriter(stream, Encoding.UTF8)
            ' Everything from the first WriteLine to the backup deletion is inside this Try. Any
            ' exception, whether from reading a profile, command or action property or from the
            ' disk, ends in the Catch, which throws away the partial output.
            Try
                'ProfileData
                exportStream.WriteLine("<?xml version=""1.0"" encoding=""utf-8""?>")
                ' Root element. Every other element written below is nested inside it until the
                ' closing tag near the end of the Try.
                exportStream.WriteLine("<VoiceMacroProfile xmlns:ext=""VoiceMacro exported profile data file"">")
                ' Profile-level settings come first. GUID, ProfileName, TargetWindow and
                ' LockProfile are always written; the fields after them appear only when they are
                ' non-empty or True.
                exportStream.WriteLine("  <GUID>" & CurrentProfiles(CurrentProfileIndex).GUID & "</GUID>")
                exportStream.WriteLine("  <ProfileName>" & encodeEntry(CurrentProfiles(CurrentProfileIndex).ProfileName) & "</ProfileName>")
                exportStream.WriteLine("  <TargetWindow>" & encodeEntry(CurrentProfiles(CurrentProfileIndex).TargetWindow) & "</TargetWindow>")
                'ext
                If CurrentProfiles(CurrentProfileIndex).TargetExecutable <> "" Then exportStream.WriteLine("  <TargetExecutable>" & encodeEntry(CurrentProfiles(CurrentProfileIndex).TargetExecutable) & "</TargetExecutable>")
                ' Always present. Boolean.ToString gives "True" or "False", and ToLower turns that
                ' into "true" or "false", the spelling used for every boolean in this file.
                exportStream.WriteLine("  <LockProfile>" & encodeEntry(CurrentProfiles(CurrentProfileIndex).LockProfile.ToString.ToLower) & "</LockProfile>")
                ' In Visual Basic a Nothing string compares equal to "", so this test skips both
                ' Nothing and empty values, and the element is then absent from the file rather
                ' than written empty. The same rule holds for every <> "" test below.
                If CurrentProfiles(CurrentProfileIndex).TargetProfiles <> "" Then exportStream.WriteLine("  <TargetProfiles>" & encodeEntry(CurrentProfiles(CurrentProfileIndex).TargetProfiles) & "</TargetProfiles>")
                If CurrentProfiles(CurrentProfileIndex).AutoActivateMacro <> "" Then exportStream.WriteLine("  <AutoActivateMacro>" & CurrentProfiles(CurrentProfileIndex).AutoActivateMacro & "</AutoActivateMacro>")
                If CurrentProfiles(CurrentProfileIndex).AutoDeactivateMacro <> "" Then exportStream.WriteLine("  <AutoDeactivateMacro>" & CurrentProfiles(CurrentProfileIndex).AutoDeactivateMacro & "</AutoDeactivateMacro>")
                ' The profile's Inactive flag appears only when True. An active profile has no
                ' Inactive element at all, so whenever the element is written its value is "true".
                If CurrentProfiles(CurrentProfileIndex).Inactive Then exportStream.WriteLine("  <Inactive>" & CurrentProfiles(CurrentProfileIndex).Inactive.ToString.ToLower & "</Inactive>")
                'Groups
                If CurrentProfiles(CurrentProfileIndex).Groups IsNot Nothing Then
                    ' The Groups block appears whenever the profile has a Groups collection. An
                    ' empty collection still yields an empty Groups pair, and in selected-only
                    ' mode so does a collection whose groups are all filtered out.
                    exportStream.WriteLine("    <Groups>")
                    ' In a full export every group is written. In selected-only mode a group is
                    ' kept only if at least one selected command belongs to it. For example, with
                    ' groups A, B and C and selected commands in A and C, group B is skipped.
                    ' Groups that no command uses are also dropped in this mode.
                    For Each group In CurrentProfiles(CurrentProfileIndex).Groups
                        If selected Then
                            Dim groupfound As Boolean = False
                            ' Each selected row's Tag holds that command's index in Commands. This
                            ' loop scans all selected rows once per group, so the work grows with
                            ' the number of groups times the number of selected rows.
                            For s = 0 To dgMacros.SelectedRows.Count - 1
                                ' Rows tagged -1 stand for no command and are ignored. Any other
                                ' Tag is used directly as an index into Commands, so it must lie
                                ' between 0 and Count - 1; otherwise the lookup throws and the
                                ' Catch discards the export.
                                If dgMacros.SelectedRows(s).Tag = -1 Then Continue For
                                ' One selected command in this group is enough to keep the group,
                                ' so the scan stops at the first match.
                                If CurrentProfiles(CurrentProfileIndex).Commands(dgMacros.SelectedRows(s).Tag).Group = group.Name Then
                                    groupfound = True
                                    Exit For
                                End If
                            Next
                            ' The inner For has already finished here, so this Continue For
                            ' applies to the outer For Each over groups, and the current group is
                            ' not written.
                            If Not groupfound Then Continue For
                        End If
                        ' A written group always carries all five elements: Name, Hidden, and the
                        ' three affix strings, each of the strings passed through encodeEntry.
                        exportStream.WriteLine("      <Group>")
                        exportStream.WriteLine("        <Name>" & encodeEntry(group.Name) & "</Name>")
                        exportStream.WriteLine("        <Hidden>" & group.Hidden.ToString.ToLower & "</Hidden>")
                        exportStream.WriteLine("        <Prefixes>" & encodeEntry(group.Prefixes) & "</Prefixes>")
                        exportStream.WriteLine("        <Suffixes>" & encodeEntry(group.Suffixes) & "</Suffixes>")
                        exportStream.WriteLine("        <PrefixesSuffixes>" & encodeEntry(group.PrefixesSuffixes) & "</PrefixesSuffixes>")
                        exportStream.WriteLine("      </Group>")
                    Next
                    exportStream.WriteLine("    </Groups>")
                End If
                'Commands
                If CurrentProfiles(CurrentProfileIndex).Commands IsNot Nothing Then
                    ' The outer Commands element wraps one inner Commands element per exported
                    ' macro; the same tag name is used at both levels, so a reader tells them
                    ' apart only by depth.
                    exportStream.WriteLine("  <Commands>")
                    ' Tracks the position of cmd in Commands. It starts at -1 and is increased
                    ' before any filtering, so the first command is 0. If the increment were moved
                    ' below the filter, every index after a skipped command would shift and the
                    ' wrong macros would be exported.
                    Dim counter As Long = -1
                    ' Commands are written in list order, the same order the counter reproduces,
                    ' so the file follows the profile's order, not the order in which rows were
                    ' selected in the grid.
                    For Each cmd In CurrentProfiles(CurrentProfileIndex).Commands
                        'macro data
                        counter += 1
                        ' Selected-only mode keeps a command only when some selected row's Tag
                        ' equals its position. With rows tagged 0, 2 and -1, the commands at
                        ' positions 0 and 2 are written, position 1 is skipped, and the -1 row
                        ' contributes nothing. A command selected in two rows is still written
                        ' once, because each command is visited only once.
                        If selected Then
                            Dim selidx As Boolean = False
                            For s = 0 To dgMacros.SelectedRows.Count - 1
                                If dgMacros.SelectedRows(s).Tag = -1 Then Continue For
                                If dgMacros.SelectedRows(s).Tag = counter Then
                                    selidx = True
                                    Exit For
                                End If
                            Next
                            ' Skips the command's whole block. The counter has already advanced,
                            ' so the next command's index stays correct.
                            If Not selidx Then Continue For
                        End If
                        ' The command's GUID is always written; Group, Description and
                        ' RecocnitionText follow only when they are neither empty nor Nothing.
                        exportStream.WriteLine("    <Commands>")
                        exportStream.WriteLine("      <GUID>" & cmd.GUID & "</GUID>")
                        'ext
                        If cmd.Group <> "" Then exportStream.WriteLine("      <Group>" & encodeEntry(cmd.Group) & "</Group>")
                        If cmd.Description <> "" Then exportStream.WriteLine("      <Description>" & encodeEntry(cmd.Description) & "</Description>")
                        If cmd.RecocnitionText <> "" Then exportStream.WriteLine("      <RecocnitionText>" & encodeEntry(cmd.RecocnitionText) & "</RecocnitionText>")
                        'shortcut
                        exportStream.WriteLine("      <ShortCut>")
                        ' The shortcut block is always written. Key, OnKeyAction and Clicks are
                        ' always present, while each modifier, mouse button, scroll direction,
                        ' PassThrough and IgnoreModifiers flag is written only when True. A flag
                        ' missing from the file therefore matches a False value here.
                        exportStream.WriteLine("        <Key>" & cmd.ShortCut.Key.ToString & "</Key>")
                        exportStream.WriteLine("        <OnKeyAction>" & cmd.ShortCut.OnKeyAction.ToString & "</OnKeyAction>")
                        If cmd.ShortCut.lShift Then exportStream.WriteLine("        <lShift>" & cmd.ShortCut.lShift.ToString.ToLower & "</lShift>")
                        If cmd.ShortCut.rShift Then exportStream.WriteLine("        <rShift>" & cmd.ShortCut.rShift.ToString.ToLower & "</rShift>")
                        If cmd.ShortCut.Alt Then exportStream.WriteLine("        <Alt>" & cmd.ShortCut.Alt.ToString.ToLower & "</Alt>")
                        If cmd.ShortCut.rCTRL Then exportStream.WriteLine("        <rCTRL>" & cmd.ShortCut.rCTRL.ToString.ToLower & "</rCTRL>")
                        If cmd.ShortCut.lCTRL Then exportStream.WriteLine("        <lCTRL>" & cmd.ShortCut.lCTRL.ToString.ToLower & "</lCTRL>")
                        If cmd.ShortCut.LWin Then exportStream.WriteLine("        <LWin>" & cmd.ShortCut.LWin.ToString.ToLower & "</LWin>")
                        If cmd.ShortCut.RWin Then exportStream.WriteLine("        <RWin>" & cmd.ShortCut.RWin.ToString.ToLower & "</RWin>")
                        If cmd.ShortCut.ALTGR Then exportStream.WriteLine("        <ALTGR>" & cmd.ShortCut.ALTGR.ToString.ToLower & "</ALTGR>")
                        If cmd.ShortCut.lButton Then exportStream.WriteLine("        <lButton>" & cmd.ShortCut.lButton.ToString.ToLower & "</lButton>")
                        If cmd.ShortCut.rButton Then exportStream.WriteLine("        <rButton>" & cmd.ShortCut.rButton.ToString.ToLower & "</rButton>")
                        If cmd.ShortCut.mButton Then exportStream.WriteLine("        <mButton>" & cmd.ShortCut.mButton.ToString.ToLower & "</mButton>")
                        If cmd.ShortCut.xButton1 Then exportStream.WriteLine("        <xButton1>" & cmd.ShortCut.xButton1.ToString.ToLower & "</xButton1>")
                        If cmd.ShortCut.xButton2 Then exportStream.WriteLine("        <xButton2>" & cmd.ShortCut.xButton2.ToString.ToLower & "</xButton2>")
                        If cmd.ShortCut.ScrollUp Then exportStream.WriteLine("        <ScrollUp>" & cmd.ShortCut.ScrollUp.ToString.ToLower & "</ScrollUp>")
                        If cmd.ShortCut.ScrollDown Then exportStream.WriteLine("        <ScrollDown>" & cmd.ShortCut.ScrollDown.ToString.ToLower & "</ScrollDown>")
                        If cmd.ShortCut.ScrollLeft Then exportStream.WriteLine("        <ScrollLeft>" & cmd.ShortCut.ScrollLeft.ToString.ToLower & "</ScrollLeft>")
                        If cmd.ShortCut.ScrollRight Then exportStream.WriteLine("        <ScrollRight>" & cmd.ShortCut.ScrollRight.ToString.ToLower & "</ScrollRight>")
                        exportStream.WriteLine("        <Clicks>" & cmd.ShortCut.Clicks & "</Clicks>")
                        If cmd.ShortCut.PassThrough Then exportStream.WriteLine("        <PassThrough>" & cmd.ShortCut.PassThrough.ToString.ToLower & "</PassThrough>")
                        If cmd.ShortCut.IgnoreModifiers Then exportStream.WriteLine("        <IgnoreModifiers>" & cmd.ShortCut.IgnoreModifiers.ToString.ToLower & "</IgnoreModifiers>")
                        exportStream.WriteLine("      </ShortCut>")
                        'controller
                        If cmd.Controller <> Nothing Then
                            ' Written only when cmd.Controller compares unequal to Nothing. Inside
                            ' the block all seven fields are always present, with IgnoreModifiers
                            ' in lower-case true/false.
                            exportStream.WriteLine("      <Controller>")
                            exportStream.WriteLine("        <Controller>" & cmd.Controller.ControllerIndex & "</Controller>")
                            exportStream.WriteLine("        <Button>" & cmd.Controller.Button & "</Button>")
                            exportStream.WriteLine("        <ControllerModifier>" & cmd.Controller.ControllerModifier & "</ControllerModifier>")
                            exportStream.WriteLine("        <ButtonModifier>" & cmd.Controller.ButtonModifier & "</ButtonModifier>")
                            exportStream.WriteLine("        <Clicks>" & cmd.Controller.Clicks & "</Clicks>")
                            exportStream.WriteLine("        <OnBtnAction>" & cmd.Controller.OnBtnAction & "</OnBtnAction>")
                            exportStream.WriteLine("        <IgnoreModifiers>" & cmd.Controller.IgnoreModifiers.ToString.ToLower & "</IgnoreModifiers>")
                            exportStream.WriteLine("      </Controller>")
                        End If
                        'scheduler
                        If cmd.Schedulers IsNot Nothing AndAlso cmd.Schedulers.Count > 0 Then
                            ' Schedulers are written only for a non-empty list; Nothing and an
                            ' empty list both leave the element out. Each scheduler writes every
                            ' one of its fields, whichever of its Checked options are set, so
                            ' unused values are kept in the file too.
                            exportStream.WriteLine("      <Schedulers>")
                            For Each sch In cmd.Schedulers
                                exportStream.WriteLine("        <Scheduler>")
                                exportStream.WriteLine("          <Active>" & sch.Active.ToString.ToLower & "</Active>")
                                exportStream.WriteLine("          <StartDayChecked>" & sch.StartDayChecked.ToString.ToLower & "</StartDayChecked>")
                                ' Date and time values use the "o" round-trip format. It is ISO
                                ' 8601 text that is the same in every locale, with seven
                                ' fractional-second digits and, for local or UTC values, an offset
                                ' or Z at the end.
                                exportStream.WriteLine("          <StartDate>" & sch.StartDate.ToString("o") & "</StartDate>")
                                ' Fields that are neither booleans nor dates are turned into text
                                ' by & concatenation, which converts with the current culture.
                                ' Only the values formatted with an explicit en-US culture
                                ' elsewhere in this file are fixed against regional settings.
                                exportStream.WriteLine("          <Weekday>" & sch.Weekday & "</Weekday>")
                                exportStream.WriteLine("          <EveryChecked>" & sch.EveryChecked.ToString.ToLower & "</EveryChecked>")
                                exportStream.WriteLine("          <EveryValue>" & sch.EveryValue & "</EveryValue>")
                                exportStream.WriteLine("          <EveryUnit>" & sch.EveryUnit & "</EveryUnit>")
                                exportStream.WriteLine("          <StartTimeChecked>" & sch.StartTimeChecked.ToString.ToLower & "</StartTimeChecked>")
                                exportStream.WriteLine("          <StartTime>" & sch.StartTime.ToString("o") & "</StartTime>")
                                exportStream.WriteLine("          <FromToChecked>" & sch.FromToChecked.ToString.ToLower & "</FromToChecked>")
                                exportStream.WriteLine("          <FromToTimeStart>" & sch.FromToTimeStart.ToString("o") & "</FromToTimeStart>")
                                exportStream.WriteLine("          <FromToTimeEnd>" & sch.FromToTimeEnd.ToString("o") & "</FromToTimeEnd>")
                                exportStream.WriteLine("          <ForTimeChecked>" & sch.ForTimeChecked.ToString.ToLower & "</ForTimeChecked>")
                                exportStream.WriteLine("          <ForValue>" & sch.ForValue & "</ForValue>")
                                exportStream.WriteLine("          <ForUnit>" & sch.ForUnit & "</ForUnit>")
                                exportStream.WriteLine("          <RepeatChecked>" & sch.RepeatChecked.ToString.ToLower & "</RepeatChecked>")
                                exportStream.WriteLine("          <RepeatTimes>" & sch.RepeatTimes & "</RepeatTimes>")
                                exportStream.WriteLine("          <RepeatValue>" & sch.RepeatValue & "</RepeatValue>")
                                exportStream.WriteLine("          <RepeatUnit>" & sch.RepeatUnit & "</RepeatUnit>")
                                exportStream.WriteLine("          <EndDateChecked>" & sch.EndDateChecked.ToString.ToLower & "</EndDateChecked>")
                                exportStream.WriteLine("          <EndTimeChecked>" & sch.EndTimeChecked.ToString.ToLower & "</EndTimeChecked>")
                                exportStream.WriteLine("          <EndDateTime>" & sch.EndDateTime.ToString("o") & "</EndDateTime>")
                                exportStream.WriteLine("        </Scheduler>")
                            Next
                            exportStream.WriteLine("      </Schedulers>")
                        End If
                        ' Command behaviour flags come after the shortcut, controller and
                        ' scheduler blocks. Like the shortcut flags, they appear only when True.
                        ' RepeatCount appears only when it is above zero, so zero and negative
                        ' counts are both left out.
                        If cmd.UseRecognition Then exportStream.WriteLine("      <UseRecognition>" & cmd.UseRecognition.ToString.ToLower & "</UseRecognition>")
                        If cmd.UseShortCut Then exportStream.WriteLine("      <UseShortCut>" & cmd.UseShortCut.ToString.ToLower & "</UseShortCut>")
                        If cmd.UseController Then exportStream.WriteLine("      <UseController>" & cmd.UseController.ToString.ToLower & "</UseController>")
                        If cmd.UseScheduler Then exportStream.WriteLine("      <UseScheduler>" & cmd.UseScheduler.ToString.ToLower & "</UseScheduler>")
                        If cmd.Repeat Then exportStream.WriteLine("      <Repeat>" & cmd.Repeat.ToString.ToLower & "</Repeat>")
                        If cmd.RepeatCount > 0 Then exportStream.WriteLine("      <RepeatCount>" & cmd.RepeatCount & "</RepeatCount>")
                        If cmd.OnlyIfTargetWinActive Then exportStream.WriteLine("      <OnlyIfTargetWinActive>" & cmd.OnlyIfTargetWinActive.ToString.ToLower & "</OnlyIfTargetWinActive>")
                        If cmd.ActivateTargetWin Then exportStream.WriteLine("      <ActivateTargetWin>" & cmd.ActivateTargetWin.ToString.ToLower & "</ActivateTargetWin>")
                        If cmd.OnlyOneThread Then exportStream.WriteLine("      <OnlyOneThread>" & cmd.OnlyOneThread.ToString.ToLower & "</OnlyOneThread>")
                        If cmd.Inactive Then exportStream.WriteLine("      <Inactive>" & cmd.Inactive.ToString.ToLower & "</Inactive>")
                        If cmd.IgnoreGroupAffixes Then exportStream.WriteLine("      <IgnoreGroupAffixes>" & cmd.IgnoreGroupAffixes.ToString.ToLower & "</IgnoreGroupAffixes>")
                        ' Always written, even when the command has no action list; in that case
                        ' the element is simply empty.
                        exportStream.WriteLine("      <MacroActions>")
                        If cmd.MacroActions IsNot Nothing Then
                            'actions
                            For Each act In cmd.MacroActions
                                exportStream.WriteLine("        <MacroAction>")
                                ' The raw MacroType is written before it is adjusted, so a value
                                ' above 1000 reaches the file unchanged; for example, 1003 is
                                ' written as 1003.
                                exportStream.WriteLine("          <MacroType>" & act.MacroType & "</MacroType>")
                                ' Values above 1000 are reduced by 1000 only to choose the payload
                                ' below, so 1003 takes the Case 3 branch and writes a Pause
                                ' element. The assignment changes act, so any later code in this
                                ' iteration sees the reduced value. A value of exactly 1000 is
                                ' left alone and matches no Case.
                                If act.MacroType > 1000 Then act.MacroType -= 1000
                                ' Each Case writes the payload element for one action type. A type
                                ' that is not listed, for example 10, 16 or 17, gets only its
                                ' MacroType element with no payload, and the export continues
                                ' normally.
                                Select Case act.MacroType
                                    Case 1  'Key press
                                        exportStream.WriteLine("          <Keyboard>")
                                        ' Keyboard actions always carry Key, ClickDownUp and
                                        ' ClickDuration; the modifier flags are written only when
                                        ' True.
                                        exportStream.WriteLine("            <Key>" & act.Keyboard.Key.ToString & "</Key>")
                                        exportStream.WriteLine("            <ClickDownUp>" & act.Keyboard.ClickDownUp & "</ClickDownUp>")
                                        If act.Keyboard.lShift Then exportStream.WriteLine("            <lShift>" & act.Keyboard.lShift.ToString.ToLower & "</lShift>")
                                        If act.Keyboard.rShift Then exportStream.WriteLine("            <rShift>" & act.Keyboard.rShift.ToString.ToLower & "</rShift>")
                                        If act.Keyboard.Alt Then exportStream.WriteLine("            <Alt>" & act.Keyboard.Alt.ToString.ToLower & "</Alt>")
                                        If act.Keyboard.rCTRL Then exportStream.WriteLine("            <rCTRL>" & act.Keyboard.rCTRL.ToString.ToLower & "</rCTRL>")
                                        If act.Keyboard.lCTRL Then exportStream.WriteLine("            <lCTRL>" & act.Keyboard.lCTRL.ToString.ToLower & "</lCTRL>")
                                        If act.Keyboard.LWin Then exportStream.WriteLine("            <LWin>" & act.Keyboard.LWin.ToString.ToLower & "</LWin>")
                                        If act.Keyboard.RWin Then exportStream.WriteLine("            <RWin>" & act.Keyboard.RWin.ToString.ToLower & "</RWin>")
                                        If act.Keyboard.ALTGR Then exportStream.WriteLine("            <ALTGR>" & act.Keyboard.ALTGR.ToString.ToLower & "</ALTGR>")
                                        ' Formatted with the en-US culture so the decimal
                                        ' separator is always a dot. A fractional value such as
                                        ' 0.05 is written as "0.05", even on a system whose own
                                        ' culture would give "0,05".
                                        exportStream.WriteLine("            <ClickDuration>" & act.Keyboard.ClickDuration.ToString(New Globalization.CultureInfo("en-US")) & "</ClickDuration>")
                                        exportStream.WriteLine("          </Keyboard>")
                                    Case 2  'Mouse click/mouse move
                                        ' For mouse actions, Move, Click and Scroll, along with
                                        ' the relative-position and return flags further down, are
                                        ' written only when True. Position, the five buttons,
                                        ' Clicks, ClickDuration, ScrollDistance and
                                        ' RelativePosCorner are always written.
                                        exportStream.WriteLine("          <Mouse>")
                                        If act.Mouse.Move Then exportStream.WriteLine("            <Move>" & act.Mouse.Move.ToString.ToLower & "</Move>")
                                        If act.Mouse.Click Then exportStream.WriteLine("            <Click>" & act.Mouse.Click.ToString.ToLower & "</Click>")
                                        If act.Mouse.Scroll Then exportStream.WriteLine("            <Scroll>" & act.Mouse.Scroll.ToString.ToLower & "</Scroll>")
                                        exportStream.WriteLine("            <Position>")
                                        exportStream.WriteLine("              <X>" & encodeEntry(act.Mouse.Position.X) & "</X>")
                                        exportStream.WriteLine("              <Y>" & encodeEntry(act.Mouse.Position.Y) & "</Y>")
                                        exportStream.WriteLine("            </Position>")
                                        exportStream.WriteLine("            <lButton>" & act.Mouse.lButton & "</lButton>")
                                        exportStream.WriteLine("            <mButton>" & act.Mouse.mButton & "</mButton>")
                                        exportStream.WriteLine("            <rButton>" & act.Mouse.rButton & "</rButton>")
                                        exportStream.WriteLine("            <xButton1>" & act.Mouse.xButton1 & "</xButton1>")
                                        exportStream.WriteLine("            <xButton2>" & act.Mouse.xButton2 & "</xButton2>")
                                        exportStream.WriteLine("            <Clicks>" & act.Mouse.Clicks & "</Clicks>")
                                        ' Uses the same en-US formatting as the keyboard
                                        ' ClickDuration, so the text does not depend on the
                                        ' machine's regional settings.
                                        exportStream.WriteLine("            <ClickDuration>" & act.Mouse.ClickDuration.ToString(New Globalization.CultureInfo("en-US")) & "</ClickDuration>")
                                        exportStream.WriteLine("            <ScrollDistance>" & act.Mouse.ScrollDistance & "</ScrollDistance>")
                                        If act.Mouse.RelativeToWindowPos Then exportStream.WriteLine("            <RelativeToWindowPos>" & act.Mouse.RelativeToWindowPos.ToString.ToLower & "</RelativeToWindowPos>")
                                        exportStream.WriteLine("            <RelativePosCorner>" & act.Mouse.RelativePosCorner & "</RelativePosCorner>")
                                        If act.Mouse.RelativeToCurrentPos Then exportStream.WriteLine("            <RelativeToCurrentPos>" & act.Mouse.RelativeToCurrentPos.ToString.ToLower & "</RelativeToCurrentPos>")
                                        If act.Mouse.RelativeToLastSetPos Then exportStream.WriteLine("            <RelativeToLastSetPos>" & act.Mouse.RelativeToLastSetPos.ToString.ToLower & "</RelativeToLastSetPos>")
                                        If act.Mouse.ReturnToOldLocation Then exportStream.WriteLine("            <ReturnToOldLocation>" & act.Mouse.ReturnToOldLocation.ToString.ToLower & "</ReturnToOldLocation>")
                                        exportStream.WriteLine("          </Mouse>")
                                    Case 3  'Pause
                                        ' Several action types, including Pause, the Start/Stop
                                        ' and toggle types, BlockInput and Clipboard, are written
                                        ' as one element holding the value directly. The element
                                        ' name is what identifies the action in the file.
                                        exportStream.WriteLine("          <Pause>" & act.Pause & "</Pause>")
                                    Case 4  'Find window
                                        exportStream.WriteLine("          <FindWindowAndActivate>" & encodeEntry(act.FindWindowAndActivate) & "</FindWindowAndActivate>")
                                    Case 5  'Toggle listen state
                                        exportStream.WriteLine("          <StartStopListen>" & act.StartStopListen & "</StartStopListen>")
                                    Case 6  'Toggle executing state
                                        exportStream.WriteLine("          <StartStopExecute>" & act.StartStopExecute & "</StartStopExecute>")
                                    Case 7  'Toggle automation profile
                                        exportStream.WriteLine("          <StartStopAutoProfile>" & act.StartStopAutoProfile & "</StartStopAutoProfile>")
                                    Case 8  'Toggle shortcuts
                                        exportStream.WriteLine("          <StartStopShortCuts>" & act.StartStopShortCuts & "</StartStopShortCuts>")
                                    Case 9  'Toggle minimize/restore
                                        exportStream.WriteLine("          <MinRestToggleVM>" & act.MinRestToggleVM & "</MinRestToggleVM>")
                                    Case 11 'Close window
                                        exportStream.WriteLine("          <CloseWindow>")
                                        exportStream.WriteLine("            <WindowName>" & encodeEntry(act.CloseWindow.WindowName) & "</WindowName>")
                                        exportStream.WriteLine("          </CloseWindow>")
                                    Case 12 'Wait for specific window
                                        exportStream.WriteLine("          <WaitForWindow>")
                                        exportStream.WriteLine("            <WindowName>" & encodeEntry(act.WaitForWindow.WindowName) & "</WindowName>")
                                        ' AbortTimeOut is written as lower-case true/false and
                                        ' Timeout as a number; both are always present for a
                                        ' WaitForWindow action.
                                        exportStream.WriteLine("            <AbortTimeOut>" & act.WaitForWindow.AbortTimeOut.ToString.ToLower & "</AbortTimeOut>")
                                        exportStream.WriteLine("            <Timeout>" & act.WaitForWindow.Timeout & "</Timeout>")
                                        exportStream.WriteLine("          </WaitForWindow>")
                                    Case 13 'Start/Stop Scheduler
                                        exportStream.WriteLine("          <StartStopScheduler>" & act.StartStopScheduler & "</StartStopScheduler>")
                                    Case 14 'Start/Stop IgnoreCommands
                                        exportStream.WriteLine("          <StartStopIgnoreCommands>" & act.StartStopIgnoreCommands & "</StartStopIgnoreCommands>")
                                    Case 15 'Kill Process
                                        exportStream.WriteLine("          <KillProcess>")
                                        exportStream.WriteLine("            <ProcessName>" & encodeEntry(act.KillProcess.ProcessName) & "</ProcessName>")
                                        exportStream.WriteLine("          </KillProcess>")
                                    Case 18 'Enable/Disable controllers
                                        exportStream.WriteLine("          <StartStopControllers>" & act.StartStopControllers & "</StartStopControllers>")
                                    Case 19 'Change Recoginition engine
                                        exportStream.WriteLine("          <ChangeEngine>" & encodeEntry(act.ChangeEngine) & "</ChangeEngine>")
                                    Case 20 'Switch to profile
                                        exportStream.WriteLine("          <SwitchToProfile>")
                                        ' Profile switching refers to the target only by its GUID,
                                        ' so the file keeps the reference but not the referenced
                                        ' profile itself.
                                        exportStream.WriteLine("            <ProfileGUID>" & act.SwitchToProfile.ProfileGUID & "</ProfileGUID>")
                                        exportStream.WriteLine("          </SwitchToProfile>")
                                    Case 22 'Run other macro
                                        exportStream.WriteLine("          <RunOtherMacro>")
                                        exportStream.WriteLine("            <ProfileGUID>" & act.RunOtherMacro.ProfileGUID & "</ProfileGUID>")
                                        ' RunOtherMacro identifies the macro by profile GUID and
                                        ' macro GUID, then always writes Variable,
                                        ' RunOnlyOneThread and Sync. A macro exported alone still
                                        ' points at the same GUIDs, whichever profile is loaded
                                        ' later.
                                        exportStream.WriteLine("            <MacroGUID>" & act.RunOtherMacro.MacroGUID & "</MacroGUID>")
                                        exportStream.WriteLine("            <Variable>" & act.RunOtherMacro.Variable & "</Variable>")
                                        exportStream.WriteLine("            <RunOnlyOneThread>" & act.RunOtherMacro.RunOnlyOneThread.ToString.ToLower & "</RunOnlyOneThread>")
                                        exportStream.WriteLine("            <Sync>" & act.RunOtherMacro.Sync.ToString.ToLower & "</Sync>")
                                        exportStream.WriteLine("          </RunOtherMacro>")
                                    Case 25 'Change Target Window
                                        exportStream.WriteLine("          <ChangeTargetWindow>")
                                        exportStream.WriteLine("            <TargetWindow>" & encodeEntry(act.ChangeTargetWindow.TargetWindow) & "</TargetWindow>")
                                        exportStream.WriteLine("          </ChangeTargetWindow>")
                                    Case 26 'Change Window Title
                                        exportStream.WriteLine("          <ChangeWindowTitle>")
                                        exportStream.WriteLine("            <Title>" & encodeEntry(act.ChangeWindowTitle.Title) & "</Title>")
                                        exportStream.WriteLine("          </ChangeWindowTitle>")
                                    Case 27 'Resize/Move window
                                        exportStream.WriteLine("          <ResizeMoveWindow>")
                                        ' The size and position values are written even when
                                        ' Resize or Move is False, so the file keeps them in both
                                        ' states. Each of them passes through encodeEntry, like
                                        ' the window title.
                                        exportStream.WriteLine("            <WindowTitle>" & encodeEntry(act.ResizeMoveWindow.WindowTitle) & "</WindowTitle>")
                                        exportStream.WriteLine("            <Resize>" & act.ResizeMoveWindow.Resize.ToString.ToLower & "</Resize>")
                                        exportStream.WriteLine("            <ResizeWidth>" & encodeEntry(act.ResizeMoveWindow.ResizeWidth) & "</ResizeWidth>")
                                        exportStream.WriteLine("            <ResizeHeight>" & encodeEntry(act.ResizeMoveWindow.ResizeHeight) & "</ResizeHeight>")
                                        exportStream.WriteLine("            <Move>" & act.ResizeMoveWindow.Move.ToString.ToLower & "</Move>")
                                        exportStream.WriteLine("            <MoveX>" & encodeEntry(act.ResizeMoveWindow.MoveX) & "</MoveX>")
                                        exportStream.WriteLine("            <MoveY>" & encodeEntry(act.ResizeMoveWindow.MoveY) & "</MoveY>")
                                        exportStream.WriteLine("          </ResizeMoveWindow>")
                                    Case 28 'Change display style of window
                                        exportStream.WriteLine("          <ChangeDisplayStyle>")
                                        exportStream.WriteLine("            <WindowTitle>" & encodeEntry(act.ChangeDisplayStyle.WindowTitle) & "</WindowTitle>")
                                        ' Each Set flag is written next to the value it governs.
                                        ' Both are always present, whether or not that change is
                                        ' switched on.
                                        exportStream.WriteLine("            <SetStyle>" & act.ChangeDisplayStyle.SetStyle.ToString.ToLower & "</SetStyle>")
                                        exportStream.WriteLine("            <Style>" & act.ChangeDisplayStyle.Style & "</Style>")
                                        exportStream.WriteLine("            <SetTransparency>" & act.ChangeDisplayStyle.SetTransparency.ToString.ToLower & "</SetTransparency>")
                                        exportStream.WriteLine("            <Transparency>" & act.ChangeDisplayStyle.Transparency & "</Transparency>")
                                        exportStream.WriteLine("            <SetTopMost>" & act.ChangeDisplayStyle.SetTopMost.ToString.ToLower & "</SetTopMost>")
                                        exportStream.WriteLine("            <TopMost>" & act.ChangeDisplayStyle.TopMost.ToString.ToLower & "</TopMost>")
                                        exportStream.WriteLine("            <SetBorder>" & act.ChangeDisplayStyle.SetBorder.ToString.ToLower & "</SetBorder>")
                                        exportStream.WriteLine("            <Border>" & act.ChangeDisplayStyle.Border & "</Border>")
                                        exportStream.WriteLine("          </ChangeDisplayStyle>")
                                    Case 30 'block input
                                        exportStream.WriteLine("          <BlockInput>" & act.BlockInput.ToString.ToLower & "</BlockInput>")
                                    Case 40 'speech to text
                                        exportStream.WriteLine("          <SpeechToText>")
                                        ' SpeechToText writes its file name, then a ttsPhrases
                                        ' list, then four command strings and the WriteAll,
                                        ' PlaySounds and Volume settings.
                                        exportStream.WriteLine("            <SpeechToTextFile>" & encodeEntry(act.SpeechToText.SpeechToTextFile) & "</SpeechToTextFile>")
                                        exportStream.WriteLine("            <ttsPhrases>")
                                        ' A Nothing phrase array still leaves an empty ttsPhrases
                                        ' element. Otherwise there is one ttsPhrase per array
                                        ' entry, in index order from 0 to Length - 1, each with
                                        ' Phrase and AutoAction passed through encodeEntry.
                                        If act.SpeechToText.ttsPhrases IsNot Nothing Then
                                            For t = 0 To act.SpeechToText.ttsPhrases.Length - 1
                                                exportStream.WriteLine("              <ttsPhrase>")
                                                exportStream.WriteLine("                <Phrase>" & encodeEntry(act.SpeechToText.ttsPhrases(t).Phrase) & "</Phrase>")
                                                exportStream.WriteLine("                <AutoAction>" & encodeEntry(act.SpeechToText.ttsPhrases(t).AutoAction) & "</AutoAction>")
                                                exportStream.WriteLine("              </ttsPhrase>")
                                            Next
                                        End If
                                        exportStream.WriteLine("            </ttsPhrases>")
                                        exportStream.WriteLine("            <CommandExit>" & encodeEntry(act.SpeechToText.CommandExit) & "</CommandExit>")
                                        exportStream.WriteLine("            <CommandConfirm>" & encodeEntry(act.SpeechToText.CommandConfirm) & "</CommandConfirm>")
                                        exportStream.WriteLine("            <CommandDelete>" & encodeEntry(act.SpeechToText.CommandDelete) & "</CommandDelete>")
                                        exportStream.WriteLine("            <CommandAbort>" & encodeEntry(act.SpeechToText.CommandAbort) & "</CommandAbort>")
                                        exportStream.WriteLine("            <WriteAll>" & act.SpeechToText.WriteAll.ToString.ToLower & "</WriteAll>")
                                        exportStream.WriteLine("            <PlaySounds>" & act.SpeechToText.PlaySounds.ToString.ToLower & "</PlaySounds>")
                                        exportStream.WriteLine("            <Volume>" & act.SpeechToText.Volume & "</Volume>")
                                        exportStream.WriteLine("          </SpeechToText>")
                                    Case 45 'Write To Log
                                        exportStream.WriteLine("          <WriteToLog>")
                                        exportStream.WriteLine("            <Text>" & encodeEntry(act.WriteToLog.Text) & "</Text>")
                                        exportStream.WriteLine("            <Label>" & encodeEntry(act.WriteToLog.Label) & "</Label>")
                                        ' The log colour is written as three separate red, green
                                        ' and blue values, with no alpha channel.
                                        exportStream.WriteLine("            <ColorR>" & act.WriteToLog.ColorR & "</ColorR>")
                                        exportStream.WriteLine("            <ColorG>" & act.WriteToLog.ColorG & "</ColorG>")
                                        exportStream.WriteLine("            <ColorB>" & act.WriteToLog.ColorB & "</ColorB>")
                                        exportStream.WriteLine("          </WriteToLog>")
                                    Case 50 'Open File
                                        exportStream.WriteLine("          <OpenFileAction>")
                                        ' All five fields of an open-file action are always
                                        ' written; WaitForExit is written as lower-case
                                        ' true/false.
                                        exportStream.WriteLine("            <FileName>" & encodeEntry(act.OpenFileAction.FileName) & "</FileName>")
                                        exportStream.WriteLine("            <Arguments>" & encodeEntry(act.OpenFileAction.Arguments) & "</Arguments>")
                                        exportStream.WriteLine("            <WorkingDirectory>" & encodeEntry(act.OpenFileAction.WorkingDirectory) & "</WorkingDirectory>")
                                        exportStream.WriteLine("            <WindowStyle>" & act.OpenFileAction.WindowStyle & "</WindowStyle>")
                                        exportStream.WriteLine("            <WaitForExit>" & act.OpenFileAction.WaitForExit.ToString.ToLower & "</WaitForExit>")
                                        exportStream.WriteLine("          </OpenFileAction>")
                                    Case 53 'Play Sound
                                        exportStream.WriteLine("          <PlaySound>")
                                        ' For PlaySound, Volume, PlayStart and PlayEnd pass
                                        ' through encodeEntry just like the file and device names,
                                        ' and Sync is a lower-case boolean.
                                        exportStream.WriteLine("            <AudioFile>" & encodeEntry(act.PlaySound.AudioFile) & "</AudioFile>")
                                        exportStream.WriteLine("            <SoundDevice>" & encodeEntry(act.PlaySound.SoundDevice) & "</SoundDevice>")
                                        exportStream.WriteLine("            <Volume>" & encodeEntry(act.PlaySound.Volume) & "</Volume>")
                                        exportStream.WriteLine("            <Sync>" & act.PlaySound.Sync.ToString.ToLower & "</Sync>")
                                        exportStream.WriteLine("            <PlayStart>" & encodeEntry(act.PlaySound.PlayStart) & "</PlayStart>")
                                        exportStream.WriteLine("            <PlayEnd>" & encodeEntry(act.PlaySound.PlayEnd) & "</PlayEnd>")
                                        exportStream.WriteLine("          </PlaySound>")
                                    Case 54 'Speak Text
                                        exportStream.WriteLine("          <SpeakText>")
                                        ' SpeakText always writes its text, device, volume, speed,
                                        ' voice and Sync flag; the three text fields pass through
                                        ' encodeEntry.
                                        exportStream.WriteLine("            <Text>" & encodeEntry(act.SpeakText.Text) & "</Text>")
                                        exportStream.WriteLine("            <SoundDevice>" & encodeEntry(act.SpeakText.SoundDevice) & "</SoundDevice>")
                                        exportStream.WriteLine("            <Volume>" & act.SpeakText.Volume & "</Volume>")
                                        exportStream.WriteLine("            <Speed>" & act.SpeakText.Speed & "</Speed>")
                                        exportStream.WriteLine("            <Voice>" & encodeEntry(act.SpeakText.Voice) & "</Voice>")
                                        exportStream.WriteLine("            <Sync>" & act.SpeakText.Sync.ToString.ToLower & "</Sync>")
                                        exportStream.WriteLine("          </SpeakText>")
                                    Case 55 'Insert Text
                                        exportStream.WriteLine("          <InsertText>")
                                        ' InsertText writes its text, the UseKeyboard and
                                        ' UseAlternative flags as lower-case booleans, and its
                                        ' timing values as plain concatenated numbers.
                                        exportStream.WriteLine("            <Text>" & encodeEntry(act.InsertText.Text) & "</Text>")
                                        exportStream.WriteLine("            <UseKeyboard>" & act.InsertText.UseKeyboard.ToString.ToLower & "</UseKeyboard>")
                                        exportStream.WriteLine("            <UseAlternative>" & act.InsertText.UseAlternative.ToString.ToLower & "</UseAlternative>")
                                        exportStream.WriteLine("            <ClickDuration>" & act.InsertText.ClickDuration & "</ClickDuration>")
                                        exportStream.WriteLine("            <ClickDelay>" & act.InsertText.ClickDelay & "</ClickDelay>")
                                        exportStream.WriteLine("          </InsertText>")
                                    Case 56 'Clipboard
                                        exportStream.WriteLine("          <Clipboard>" & act.Clipboard & "</Clipboard>")
                                    Case 57 'Show Dialog
                                        exportStream.WriteLine("          <ShowDialog>")
                                        ' All three button captions are always written, empty or
                                        ' not, and the manual position is written even when
                                        ' StartPosition does not use it.
                                        exportStream.WriteLine("            <Title>" & encodeEntry(act.ShowDialog.Title) & "</Title>")
                                        exportStream.WriteLine("            <Text>" & encodeEntry(act.ShowDialog.Text) & "</Text>")
                                        exportStream.WriteLine("            <Button1>" & encodeEntry(act.ShowDialog.Button1) & "</Button1>")
                                        exportStream.WriteLine("            <Button2>" & encodeEntry(act.ShowDialog.Button2) & "</Button2>")
                                        exportStream.WriteLine("            <Button3>" & encodeEntry(act.ShowDialog.Button3) & "</Button3>")
                                        exportStream.WriteLine("            <StartPosition>" & act.ShowDialog.StartPosition & "</StartPosition>")
                                        exportStream.WriteLine("            <ManualPosition>")
                                        exportStream.WriteLine("              <X>" & act.ShowDialog.ManualPosition.X & "</X>")
                                        exportStream.WriteLine("              <Y>" & act.ShowDialog.ManualPosition.Y & "</Y>")
                                        exportStream.WriteLine("            </ManualPosition>")
                                        exportStream.WriteLine("            <WaitForClose>" & act.ShowDialog.WaitForClose.ToString.ToLower & "</WaitForClose>")
                                        exportStream.WriteLine("            <UseTimeOut>" & act.ShowDialog.UseTimeOut.ToString.ToLower & "</UseTimeOut>")
                                        exportStream.WriteLine("            <Timeout>" & act.ShowDialog.Timeout & "</Timeout>")
                                        exportStream.WriteLine("          </ShowDialog>")
                                    Case 58 'Show OSD
                                        exportStream.WriteLine("          <ShowOSD>")
                                        ' An OSD action has a fixed shape: its name, the list of
                                        ' text elements, then start position, size, display name,
                                        ' manual position, display time and transparency.
                                        exportStream.WriteLine("            <OSDName>" & encodeEntry(act.ShowOSD.OSDName) & "</OSDName>")
                                        exportStream.WriteLine("            <OSDTextElements>")
                                        If act.ShowOSD.OSDTextElements IsNot Nothing Then
                                            ' One OSDTextElement per array entry, in index order.
                                            ' Each carries its text, its alignment, a Font block
                                            ' with name, style, size and GDI charset, three colour
                                            ' components and a vertical position. A Nothing array
                                            ' leaves an empty OSDTextElements element.
                                            For ft = 0 To act.ShowOSD.OSDTextElements.Length - 1
                                                exportStream.WriteLine("              <OSDTextElement>")
                                                exportStream.WriteLine("                <Text>" & encodeEntry(act.ShowOSD.OSDTextElements(ft).Text) & "</Text>")
                                                exportStream.WriteLine("                <Align>" & act.ShowOSD.OSDTextElements(ft).Align & "</Align>")
                                                exportStream.WriteLine("                <Font>")
                                                exportStream.WriteLine("                  <Name>" & encodeEntry(act.ShowOSD.OSDTextElements(ft).Font.Name) & "</Name>")
                                                exportStream.WriteLine("                  <Style>" & act.ShowOSD.OSDTextElements(ft).Font.Style & "</Style>")
                                                ' Font size uses en-US formatting, so a size such as
                                                ' 9.75 is written with a dot in every locale.
                                                exportStream.WriteLine("                  <Size>" & act.ShowOSD.OSDTextElements(ft).Font.Size.ToString(New Globalization.CultureInfo("en-US")) & "</Size>")
                                                exportStream.WriteLine("                  <GDICharset>" & act.ShowOSD.OSDTextElements(ft).Font.GDICharset & "</GDICharset>")
                                                exportStream.WriteLine("                </Font>")
                                                exportStream.WriteLine("                <ColorR>" & act.ShowOSD.OSDTextElements(ft).ColorR & "</ColorR>")
                                                exportStream.WriteLine("                <ColorG>" & act.ShowOSD.OSDTextElements(ft).ColorG & "</ColorG>")
                                                exportStream.WriteLine("                <ColorB>" & act.ShowOSD.OSDTextElements(ft).ColorB & "</ColorB>")
                                                exportStream.WriteLine("                <PositionY>" & act.ShowOSD.OSDTextElements(ft).PositionY & "</PositionY>")
                                                exportStream.WriteLine("              </OSDTextElement>")
                                            Next
                                        End If
                                        exportStream.WriteLine("            </OSDTextElements>")
                                        exportStream.WriteLine("            <StartPosition>" & act.ShowOSD.StartPosition & "</StartPosition>")
                                        exportStream.WriteLine("            <Width>" & act.ShowOSD.Width & "</Width>")
                                        exportStream.WriteLine("            <Height>" & act.ShowOSD.Height & "</Height>")
                                        exportStream.WriteLine("            <DisplayName>" & encodeEntry(act.ShowOSD.DisplayName) & "</DisplayName>")
                                        exportStream.WriteLine("            <ManualPosition>")
                                        exportStream.WriteLine("              <X>" & act.ShowOSD.ManualPosition.X & "</X>")
                                        exportStream.WriteLine("              <Y>" & act.ShowOSD.ManualPosition.Y & "</Y>")
                                        exportStream.WriteLine("            </ManualPosition>")
                                        ' DisplayTime is formatted with the en-US culture for the
                                        ' same reason, keeping the decimal separator a dot.
                                        exportStream.WriteLine("            <DisplayTime>" & act.ShowOSD.DisplayTime.ToString(New Globalization.CultureInfo("en-US")) & "</DisplayTime>")
                                        exportStream.WriteLine("            <Transparency>" & act.ShowOSD.Transparency & "</Transparency>")
                                        exportStream.WriteLine("          </ShowOSD>")
                                    Case 59 'Hide OSD
                                        exportStream.WriteLine("          <HideOSD>" & encodeEntry(act.HideOSD) & "</HideOSD>")
                                    Case 60 'Loop Start/Stop
                                        exportStream.WriteLine("          <LoopAction>")
                                        ' Start and stop of a loop share one action type.
                                        ' LoopStartStop is the boolean that tells them apart, and
                                        ' LoopCount passes through encodeEntry.
                                        exportStream.WriteLine("            <LoopStartStop>" & act.LoopAction.LoopStartStop.ToString.ToLower & "</LoopStartStop>")
                                        exportStream.WriteLine("            <LoopCount>" & encodeEntry(act.LoopAction.LoopCount) & "</LoopCount>")
                                        exportStream.WriteLine("          </LoopAction>")
                                    Case 61 'Comment
                                        exportStream.WriteLine("          <Comment>" & encodeEntry(act.Comment) & "</Comment>")
                                    Case 62 'Toggle On/Off
                                        exportStream.WriteLine("          <Toggle>")
                                        exportStream.WriteLine("            <ToggleOnOff>" & act.Toggle.ToggleOnOff & "</ToggleOnOff>")
                                        exportStream.WriteLine("          </Toggle>")
                                    Case 68 'Set State
                                        exportStream.WriteLine("          <SetState>")
                                        ' SetState targets a macro by profile GUID and macro GUID.
                                        ' Both the toggle pair and the rotate pair are always
                                        ' written, each with its own Set flag as a lower-case
                                        ' boolean.
                                        exportStream.WriteLine("            <ProfileGUID>" & act.SetState.ProfileGUID & "</ProfileGUID>")
                                        exportStream.WriteLine("            <MacroGUID>" & act.SetState.MacroGUID & "</MacroGUID>")
                                        exportStream.WriteLine("            <ToggleSet>" & act.SetState.ToggleSet.ToString.ToLower & "</ToggleSet>")
                                        exportStream.WriteLine("            <ToggleOnOff>" & act.SetState.ToggleOnOff & "</ToggleOnOff>")
                                        exportStream.WriteLine("            <RotateSet>" & act.SetState.RotateSet.ToString.ToLower & "</RotateSet>")
                                        exportStream.WriteLine("            <RotateSetIndex>" & act.SetState.RotateSetIndex & "</RotateSetIndex>")
                                        exportStream.WriteLine("          </SetState>")
                                    Case 70 'WaitForPixel
                                        exportStream.WriteLine("          <WaitForPixel>")
                                        ' For WaitForPixel, the mode flags come first, then the
                                        ' position through encodeEntry, the three colour
                                        ' components, and the search and timing settings. Every
                                        ' field is always written, booleans in lower case.
                                        exportStream.WriteLine("            <RelativeToWindowPos>" & act.WaitForPixel.RelativeToWindowPos.ToString.ToLower & "</RelativeToWindowPos>")
                                        exportStream.WriteLine("            <CaptureMouseOnly>" & act.WaitForPixel.CaptureMouseOnly.ToString.ToLower & "</CaptureMouseOnly>")
                                        exportStream.WriteLine("            <RelativePosCorner>" & act.WaitForPixel.RelativePosCorner & "</RelativePosCorner>")
                                        exportStream.WriteLine("            <Position>")
                                        exportStream.WriteLine("              <X>" & encodeEntry(act.WaitForPixel.Position.X) & "</X>")
                                        exportStream.WriteLine("              <Y>" & encodeEntry(act.WaitForPixel.Position.Y) & "</Y>")
                                        exportStream.WriteLine("            </Position>")
                                        exportStream.WriteLine("            <ColorRed>" & act.WaitForPixel.ColorRed & "</ColorRed>")
                                        exportStream.WriteLine("            <ColorGreen>" & act.WaitForPixel.ColorGreen & "</ColorGreen>")
                                        exportStream.WriteLine("            <ColorBlue>" & act.WaitForPixel.ColorBlue & "</ColorBlue>")
                                        exportStream.WriteLine("            <Timeout>" & act.WaitForPixel.Timeout & "</Timeout>")
                                        exportStream.WriteLine("            <Radius>" & act.WaitForPixel.Radius & "</Radius>")
                                        exportStream.WriteLine("            <RestrictXorY>" & act.WaitForPixel.RestrictXorY & "</RestrictXorY>")
                                        exportStream.WriteLine("            <RestrictPixel>" & act.WaitForPixel.RestrictPixel & "</RestrictPixel>")
                                        exportStream.WriteLine("            <Pollrate>" & act.WaitForPixel.Pollrate & "</Pollrate>")
                                        exportStream.WriteLine("            <Tolerance>" & act.WaitForPixel.Tolerance & "</Tolerance>")
                                        exportStream.WriteLine("            <WaitForDisappear>" & act.WaitForPixel.WaitForDisappear.ToString.ToLower & "</WaitForDisappear>")
                                        exportStream.WriteLine("            <ExitLoop>" & act.WaitForPixel.ExitLoop.ToString.ToLower & "</ExitLoop>")
                                        exportStream.WriteLine("          </WaitForPixel>")
                                    Case 80 'Get Key State
                                        exportStream.WriteLine("          <GetKeyState>")
                                        ' GetKeyState writes the key, the variable name through
                                        ' encodeEntry, three boolean options in lower case and the
                                        ' timeout.
                                        exportStream.WriteLine("            <Key>" & act.GetKeyState.Key.ToString & "</Key>")
                                        exportStream.WriteLine("            <VariableName>" & encodeEntry(act.GetKeyState.VariableName) & "</VariableName>")
                                        exportStream.WriteLine("            <GetToggle>" & act.GetKeyState.GetToggle.ToString.ToLower & "</GetToggle>")
                                        exportStream.WriteLine("            <WaitForKey>" & act.GetKeyState.WaitForKey.ToString.ToLower & "</WaitForKey>")
                                        exportStream.WriteLine("            <DownOnUpOff>" & act.GetKeyState.DownOnUpOff.ToString.ToLower & "</DownOnUpOff>")
                                        exportStream.WriteLine("            <Timeout>" & act.GetKeyState.Timeout & "</Timeout>")
                                        exportStream.WriteLine("          </GetKeyState>")
                                    Case 81 'Send Virtual Keys
                                        exportStream.WriteLine("          <SendVirtualKeys>")
                                        ' SendVirtualKeys writes its key codes and target window
                                        ' through encodeEntry; SendToAnotherWindow is a lower-case
                                        ' boolean, and the target window is written whether or not
                                        ' it is used.
                                        exportStream.WriteLine("            <KeyCodes>" & encodeEntry(act.SendVirtualKeys.KeyCodes) & "</KeyCodes>")
                                        exportStream.WriteLine("            <ClickDuration>" & act.SendVirtualKeys.ClickDuration & "</ClickDuration>")
                                        exportStream.WriteLine("            <ClickDelay>" & act.SendVirtualKeys.ClickDelay & "</ClickDelay>")
                                        exportStream.WriteLine("            <SendToAnotherWindow>" & act.SendVirtualKeys.SendToAnotherWindow.ToString.ToLower & "</SendToAnotherWindow>")
                                        exportStream.WriteLine("            <TargetWindow>" & encodeEntry(act.SendVirtualKeys.TargetWindow) & "</TargetWindow>")
                                        exportStream.WriteLine("          </SendVirtualKeys>")
                                    Case 90 'ShowUI
                                        exportStream.WriteLine("          <ShowUI>")
                                        ' The ShowUI form itself is written first: text, optional
                                        ' variable text, start position, optional AutoSize,
                                        ' optional back colour, a font block that is always
                                        ' present, optional fore colour, then location and size,
                                        ' and finally the element list.
                                        exportStream.WriteLine("            <UIText>" & encodeEntry(act.ShowUI.UIText) & "</UIText>")
                                        If act.ShowUI.VarUIText <> "" Then exportStream.WriteLine("            <VarUIText>" & encodeEntry(act.ShowUI.VarUIText) & "</VarUIText>")
                                        exportStream.WriteLine("            <UIStartPosition>" & act.ShowUI.UIStartPosition & "</UIStartPosition>")
                                        If act.ShowUI.AutoSize Then exportStream.WriteLine("            <AutoSize>" & act.ShowUI.AutoSize.ToString.ToLower & "</AutoSize>")
                                        ' A colour is written only when it compares unequal to
                                        ' Nothing, the default of its type. It is then written as
                                        ' four elements, A, R, G and B, each passed through
                                        ' encodeEntry.
                                        If act.ShowUI.BackColor <> Nothing Then
                                            exportStream.WriteLine("            <BackColor>")
                                            exportStream.WriteLine("              <A>" & encodeEntry(act.ShowUI.BackColor.A) & "</A>")
                                            exportStream.WriteLine("              <R>" & encodeEntry(act.ShowUI.BackColor.R) & "</R>")
                                            exportStream.WriteLine("              <G>" & encodeEntry(act.ShowUI.BackColor.G) & "</G>")
                                            exportStream.WriteLine("              <B>" & encodeEntry(act.ShowUI.BackColor.B) & "</B>")
                                            exportStream.WriteLine("            </BackColor>")
                                        End If
                                        exportStream.WriteLine("            <Font>")
                                        ' The form's font block is always written, and its size
                                        ' uses en-US formatting like the OSD fonts.
                                        exportStream.WriteLine("              <Name>" & encodeEntry(act.ShowUI.Font.Name) & "</Name>")
                                        exportStream.WriteLine("              <Style>" & act.ShowUI.Font.Style & "</Style>")
                                        exportStream.WriteLine("              <Size>" & act.ShowUI.Font.Size.ToString(New Globalization.CultureInfo("en-US")) & "</Size>")
                                        exportStream.WriteLine("              <GDICharset>" & act.ShowUI.Font.GDICharset & "</GDICharset>")
                                        exportStream.WriteLine("            </Font>")
                                        If act.ShowUI.ForeColor <> Nothing Then
                                            exportStream.WriteLine("            <ForeColor>")
                                            exportStream.WriteLine("              <A>" & encodeEntry(act.ShowUI.ForeColor.A) & "</A>")
                                            exportStream.WriteLine("              <R>" & encodeEntry(act.ShowUI.ForeColor.R) & "</R>")
                                            exportStream.WriteLine("              <G>" & encodeEntry(act.ShowUI.ForeColor.G) & "</G>")
                                            exportStream.WriteLine("              <B>" & encodeEntry(act.ShowUI.ForeColor.B) & "</B>")
                                            exportStream.WriteLine("            </ForeColor>")
                                        End If
                                        exportStream.WriteLine("                <Location>")
                                        ' The form's location and size are written as plain
                                        ' concatenated numbers.
                                        exportStream.WriteLine("                  <X>" & act.ShowUI.Location.X & "</X>")
                                        exportStream.WriteLine("                  <Y>" & act.ShowUI.Location.Y & "</Y>")
                                        exportStream.WriteLine("                </Location>")
                                        exportStream.WriteLine("                <Size>")
                                        exportStream.WriteLine("                  <Width>" & act.ShowUI.Size.Width & "</Width>")
                                        exportStream.WriteLine("                  <Height>" & act.ShowUI.Size.Height & "</Height>")
                                        exportStream.WriteLine("                </Size>")
                                        'uiElements
                                        If act.ShowUI.UIElements IsNot Nothing Then
                                            exportStream.WriteLine("            <UIElements>")
                                            For Each uie In act.ShowUI.UIElements
                                                exportStream.WriteLine("              <UIElement>")
                                                exportStream.WriteLine("                <Anchor>" & uie.Anchor & "</Anchor>")
                                                If uie.AutoSize Then exportStream.WriteLine("                <AutoSize>" & uie.AutoSize.ToString.ToLower & "</AutoSize>")
                                                ' Element colours follow the same rule as the form's
                                                ' colours: they are written as A, R, G and B only
                                                ' when they compare unequal to Nothing.
                                                If uie.BackColor <> Nothing Then
                                                    exportStream.WriteLine("                <BackColor>")
                                                    exportStream.WriteLine("                  <A>" & encodeEntry(uie.BackColor.A) & "</A>")
                                                    exportStream.WriteLine("                  <R>" & encodeEntry(uie.BackColor.R) & "</R>")
                                                    exportStream.WriteLine("                  <G>" & encodeEntry(uie.BackColor.G) & "</G>")
                                                    exportStream.WriteLine("                  <B>" & encodeEntry(uie.BackColor.B) & "</B>")
                                                    exportStream.WriteLine("                </BackColor>")
                                                End If
                                                exportStream.WriteLine("                <BorderStyle>" & uie.BorderStyle & "</BorderStyle>")
                                                exportStream.WriteLine("                <Checked>" & uie.Checked.ToString.ToLower & "</Checked>")
                                                If uie.CustomFormat <> "" Then exportStream.WriteLine("                <CustomFormat>" & encodeEntry(uie.CustomFormat) & "</CustomFormat>")
                                                exportStream.WriteLine("                <Dock>" & uie.Dock & "</Dock>")
                                                If uie.Enabled Then exportStream.WriteLine("                <Enabled>" & uie.Enabled.ToString.ToLower & "</Enabled>")
                                                ' Unlike the form's font, an element's font is
                                                ' optional and is written only when it compares
                                                ' unequal to Nothing; its size again uses en-US
                                                ' formatting.
                                                If uie.Font <> Nothing Then
                                                    exportStream.WriteLine("                <Font>")
                                                    exportStream.WriteLine("                  <Name>" & encodeEntry(uie.Font.Name) & "</Name>")
                                                    exportStream.WriteLine("                  <Style>" & uie.Font.Style & "</Style>")
                                                    exportStream.WriteLine("                  <Size>" & uie.Font.Size.ToString(New Globalization.CultureInfo("en-US")) & "</Size>")
                                                    exportStream.WriteLine("                  <GDICharset>" & uie.Font.GDICharset & "</GDICharset>")
                                                    exportStream.WriteLine("                </Font>")
                                                End If
                                                If uie.ForeColor <> Nothing Then
                                                    exportStream.WriteLine("                <ForeColor>")
                                                    exportStream.WriteLine("                  <A>" & encodeEntry(uie.ForeColor.A) & "</A>")
                                                    exportStream.WriteLine("                  <R>" & encodeEntry(uie.ForeColor.R) & "</R>")
                                                    exportStream.WriteLine("                  <G>" & encodeEntry(uie.ForeColor.G) & "</G>")
                                                    exportStream.WriteLine("                  <B>" & encodeEntry(uie.ForeColor.B) & "</B>")
                                                    exportStream.WriteLine("                </ForeColor>")
                                                End If
                                                exportStream.WriteLine("                <FlatStyle>" & uie.FlatStyle & "</FlatStyle>")
                                                ' FlatAppearance is a nested object. When it exists,
                                                ' BorderSize is always written and the three state
                                                ' colours are written only when set; when it is
                                                ' Nothing, the whole block is left out.
                                                If uie.FlatAppearance IsNot Nothing Then
                                                    exportStream.WriteLine("                <FlatAppearance>")
                                                    If uie.FlatAppearance.BorderColor <> Nothing Then
                                                        exportStream.WriteLine("                  <BorderColor>")
                                                        exportStream.WriteLine("                    <A>" & encodeEntry(uie.FlatAppearance.BorderColor.A) & "</A>")
                                                        exportStream.WriteLine("                    <R>" & encodeEntry(uie.FlatAppearance.BorderColor.R) & "</R>")
                                                        exportStream.WriteLine("                    <G>" & encodeEntry(uie.FlatAppearance.BorderColor.G) & "</G>")
                                                        exportStream.WriteLine("                    <B>" & encodeEntry(uie.FlatAppearance.BorderColor.B) & "</B>")
                                                        exportStream.WriteLine("                  </BorderColor>")
                                                    End If
                                                    exportStream.WriteLine("                  <BorderSize>" & uie.FlatAppearance.BorderSize & "</BorderSize>")
                                                    If uie.FlatAppearance.CheckedBackColor <> Nothing Then
                                                        exportStream.WriteLine("                  <CheckedBackColor>")
                                                        exportStream.WriteLine("                    <A>" & encodeEntry(uie.FlatAppearance.CheckedBackColor.A) & "</A>")
                                                        exportStream.WriteLine("                    <R>" & encodeEntry(uie.FlatAppearance.CheckedBackColor.R) & "</R>")
                                                        exportStream.WriteLine("                    <G>" & encodeEntry(uie.FlatAppearance.CheckedBackColor.G) & "</G>")
                                                        exportStream.WriteLine("                    <B>" & encodeEntry(uie.FlatAppearance.CheckedBackColor.B) & "</B>")
                                                        exportStream.WriteLine("                  </CheckedBackColor>")
                                                    End If
                                                    If uie.FlatAppearance.MouseDownBackColor <> Nothing Then
                                                        exportStream.WriteLine("                  <MouseDownBackColor>")
                                                        exportStream.WriteLine("                    <A>" & encodeEntry(uie.FlatAppearance.MouseDownBackColor.A) & "</A>")
                                                        exportStream.WriteLine("                    <R>" & encodeEntry(uie.FlatAppearance.MouseDownBackColor.R) & "</R>")
                                                        exportStream.WriteLine("                    <G>" & encodeEntry(uie.FlatAppearance.MouseDownBackColor.G) & "</G>")
                                                        exportStream.WriteLine("                    <B>" & encodeEntry(uie.FlatAppearance.MouseDownBackColor.B) & "</B>")
                                                        exportStream.WriteLine("                  </MouseDownBackColor>")
                                                    End If
                                                    If uie.FlatAppearance.MouseOverBackColor <> Nothing Then
                                                        exportStream.WriteLine("                  <MouseOverBackColor>")
                                                        exportStream.WriteLine("                    <A>" & encodeEntry(uie.FlatAppearance.MouseOverBackColor.A) & "</A>")
                                                        exportStream.WriteLine("                    <R>" & encodeEntry(uie.FlatAppearance.MouseOverBackColor.R) & "</R>")
                                                        exportStream.WriteLine("                    <G>" & encodeEntry(uie.FlatAppearance.MouseOverBackColor.G) & "</G>")
                                                        exportStream.WriteLine("                    <B>" & encodeEntry(uie.FlatAppearance.MouseOverBackColor.B) & "</B>")
                                                        exportStream.WriteLine("                  </MouseOverBackColor>")
                                                    End If
                                                    exportStream.WriteLine("                </FlatAppearance>")
                                                End If
                                                ' Format, Items, Increment, Maximum and Minimum are
                                                ' strings tested against "". Numeric limits are
                                                ' therefore written as the text stored on the
                                                ' element and are omitted when empty.
                                                If uie.Format <> "" Then exportStream.WriteLine("                <Format>" & uie.Format & "</Format>")
                                                If uie.Items <> "" Then exportStream.WriteLine("                <Items>" & encodeEntry(uie.Items) & "</Items>")
                                                If uie.Increment <> "" Then exportStream.WriteLine("                <Increment>" & uie.Increment & "</Increment>")
                                                exportStream.WriteLine("                <Location>")
                                                exportStream.WriteLine("                  <X>" & encodeEntry(uie.Location.X) & "</X>")
                                                exportStream.WriteLine("                  <Y>" & encodeEntry(uie.Location.Y) & "</Y>")
                                                exportStream.WriteLine("                </Location>")
                                                If uie.Maximum <> "" Then exportStream.WriteLine("                <Maximum>" & uie.Maximum & "</Maximum>")
                                                If uie.Minimum <> "" Then exportStream.WriteLine("                <Minimum>" & uie.Minimum & "</Minimum>")
                                                If uie.Multiline Then exportStream.WriteLine("                <Multiline>" & uie.Multiline.ToString.ToLower & "</Multiline>")
                                                exportStream.WriteLine("                <Name>" & encodeEntry(uie.Name) & "</Name>")
                                                exportStream.WriteLine("                <Size>")
                                                exportStream.WriteLine("                  <Width>" & encodeEntry(uie.Size.Width) & "</Width>")
                                                exportStream.WriteLine("                  <Height>" & encodeEntry(uie.Size.Height) & "</Height>")
                                                exportStream.WriteLine("                </Size>")
                                                ' TabStop appears only when True, but TabIndex is
                                                ' always written, so tab order survives even for
                                                ' elements that are not tab stops.
                                                If uie.TabStop Then exportStream.WriteLine("                <TabStop>" & uie.TabStop.ToString.ToLower & "</TabStop>")
                                                exportStream.WriteLine("                <TabIndex>" & uie.TabIndex & "</TabIndex>")
                                                ' Written only for non-empty text. Its deeper
                                                ' leading spaces change nothing for an XML reader.
                                                If uie.Text <> "" Then exportStream.WriteLine("                  <Text>" & encodeEntry(uie.Text) & "</Text>")
                                                If uie.PasswordChar <> "" Then exportStream.WriteLine("                <PasswordChar>" & encodeEntry(uie.PasswordChar) & "</PasswordChar>")
                                                exportStream.WriteLine("                <TextAlign>" & uie.TextAlign & "</TextAlign>")
                                                ' Type is always written.
                                                exportStream.WriteLine("                <Type>" & uie.Type & "</Type>")
                                                If uie.Value <> "" Then exportStream.WriteLine("                <Value>" & encodeEntry(uie.Value) & "</Value>")
                                                If uie.ToolTip <> "" Then exportStream.WriteLine("                <ToolTip>" & encodeEntry(uie.ToolTip) & "</ToolTip>")
                                                If uie.ButtonGroup <> "" Then exportStream.WriteLine("                <ButtonGroup>" & encodeEntry(uie.ButtonGroup) & "</ButtonGroup>")
                                                If uie.ResultVariable <> "" Then exportStream.WriteLine("                <ResultVariable>" & encodeEntry(uie.ResultVariable) & "</ResultVariable>")
                                                ' Each Var field is written only when non-empty,
                                                ' after the plain fields of the element and in a
                                                ' fixed order, with its text passed through
                                                ' encodeEntry.
                                                If uie.VarToolTip <> "" Then exportStream.WriteLine("                <VarToolTip>" & encodeEntry(uie.VarToolTip) & "</VarToolTip>")
                                                If uie.VarText <> "" Then exportStream.WriteLine("                <VarText>" & encodeEntry(uie.VarText) & "</VarText>")
                                                If uie.VarItems <> "" Then exportStream.WriteLine("                <VarItems>" & encodeEntry(uie.VarItems) & "</VarItems>")
                                                If uie.VarValue <> "" Then exportStream.WriteLine("                <VarValue>" & encodeEntry(uie.VarValue) & "</VarValue>")
                                                If uie.VarChecked <> "" Then exportStream.WriteLine("                <VarChecked>" & encodeEntry(uie.VarChecked) & "</VarChecked>")
                                                If uie.VarEnabled <> "" Then exportStream.WriteLine("                <VarEnabled>" & encodeEntry(uie.VarEnabled) & "</VarEnabled>")
                                                If uie.VarPasswordChar <> "" Then exportStream.WriteLine("                <VarPasswordChar>" & encodeEntry(uie.VarPasswordChar) & "</VarPasswordChar>")
                                                exportStream.WriteLine("              </UIElement>")
                                            Next
                                            exportStream.WriteLine("            </UIElements>")
                                        End If
                                        exportStream.WriteLine("          </ShowUI>")
                                    Case 100
                                        ' Label and GotoLabel actions each write one element
                                        ' holding a name passed through encodeEntry.
                                        exportStream.WriteLine("          <Label>" & encodeEntry(act.Label) & "</Label>")
                                    Case 101
                                        exportStream.WriteLine("          <GotoLabel>" & encodeEntry(act.GotoLabel) & "</GotoLabel>")
                                    Case 120
                                        exportStream.WriteLine("          <IfElseIf>")
                                        ' IfOrElseIf is written as lower-case true/false and
                                        ' Condition as text through encodeEntry.
                                        exportStream.WriteLine("            <IfOrElseIf>" & act.IfElseIf.IfOrElseIf.ToString.ToLower & "</IfOrElseIf>")
                                        exportStream.WriteLine("            <Condition>" & encodeEntry(act.IfElseIf.Condition) & "</Condition>")
                                        exportStream.WriteLine("          </IfElseIf>")
                                    Case 150
                                        exportStream.WriteLine("          <SendToPlugin>")
                                        ' SendToPlugin writes the plugin name and ID plus three
                                        ' parameters through encodeEntry, and the Synch flag as a
                                        ' lower-case boolean.
                                        exportStream.WriteLine("            <PluginName>" & encodeEntry(act.SendToPlugin.PluginName) & "</PluginName>")
                                        exportStream.WriteLine("            <PluginID>" & encodeEntry(act.SendToPlugin.PluginID) & "</PluginID>")
                                        exportStream.WriteLine("            <Param1>" & encodeEntry(act.SendToPlugin.Param1) & "</Param1>")
                                        exportStream.WriteLine("            <Param2>" & encodeEntry(act.SendToPlugin.Param2) & "</Param2>")
                                        exportStream.WriteLine("            <Param3>" & encodeEntry(act.SendToPlugin.Param3) & "</Param3>")
                                        exportStream.WriteLine("            <Synch>" & act.SendToPlugin.Synch.ToString.ToLower & "</Synch>")
                                        exportStream.WriteLine("          </SendToPlugin>")
                                    Case 200
                                        exportStream.WriteLine("          <SetVariable>")
                                        ' SetVariable writes a name and a value, both through
                                        ' encodeEntry.
                                        exportStream.WriteLine("            <Name>" & encodeEntry(act.SetVariable.Name) & "</Name>")
                                        exportStream.WriteLine("            <Value>" & encodeEntry(act.SetVariable.Value) & "</Value>")
                                        exportStream.WriteLine("          </SetVariable>")
                                End Select
                                ' Lets the form process pending window messages between actions,
                                ' so a long export does not freeze the window. Other event
                                ' handlers of this form may also run at this point while the file
                                ' is still half written.
                                Windows.Forms.Application.DoEvents()
                                ' Closes each action's element after its payload, including
                                ' actions that matched no Case.
                                exportStream.WriteLine("        </MacroAction>")
                            Next
                        End If
                        exportStream.WriteLine("      </MacroActions>")
                        exportStream.WriteLine("    </Commands>")
                    Next
                    exportStream.WriteLine("  </Commands>")
                End If
                ' The root is closed only after every exported command has been written. An
                ' exception before this point does not leave a truncated file behind, because the
                ' Catch deletes it.
                exportStream.WriteLine("</VoiceMacroProfile>")
                'end
                exportStream.Close()
                ' Closing the StreamWriter flushes its buffer into the FileStream and also closes
                ' that stream, so this second Close has no further effect.
                stream.Close()
                ' The backup is removed only after both closes have succeeded, so a failed final
                ' flush still lets the Catch bring the old file back.
                If IO.File.Exists(SaveFileDialog.FileName & "bak") Then FileSystem.Kill(SaveFileDialog.FileName & "bak")
            Catch ex As Exception
                Try
                    ' Closing the writer can throw again, for example when flushing the remaining
                    ' buffer hits the same disk error, so that exception is caught and ignored;
                    ' the FileStream is then closed directly.
                    exportStream.Close()
                Catch
                End Try
                stream.Close()
                ' Removes the partial file and puts the backup back under the original name, so
                ' Game.xml is deleted and Game.xmlbak is renamed to Game.xml. When there was no
                ' earlier file there is no backup, and the target path is simply left empty.
                If IO.File.Exists(SaveFileDialog.FileName) Then
                    FileSystem.Kill(SaveFileDialog.FileName)
                    If IO.File.Exists(SaveFileDialog.FileName & "bak") Then FileSystem.Rename(SaveFileDialog.FileName & "bak", SaveFileDialog.FileName)
                End If
                ' Reports the failure with the exception's message on a second line. Nothing is
                ' rethrown, so the handler ends normally and still returns focus to the form.
                MsgBox("Error exporting profile!" & vbNewLine & ex.Message, MsgBoxStyle.Information, "VoiceMacro - Error!")
            End Try
        End If

        ' The keyboard comes back to this window, as after the import dialog.
        Me.Focus()
    End Sub

#End Region

End Class
