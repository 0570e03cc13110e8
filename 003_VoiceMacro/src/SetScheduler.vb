' Dialog that edits the schedule entries of AddMacro.CurrentCommand and shows when each will next
' run. On Shown the command's entries are cloned into Schedulers, one list-view row per entry at
' the same index, and selecting a row loads that entry into the controls through GetGUIEntries.
' Control changes restart the one-shot TimerUpdate, whose tick saves the controls back with
' SaveGUIEntries and refreshes that row with SetNextStart, while TimerUpdateEvents refreshes all
' rows. SetNextStart relies on GetNextStartEnd, which combines the date, time, weekday, every,
' for, from-to, repeat and end settings. btnOk_Click puts a clone of the array back into the
' command.
Option Explicit On
Option Strict Off
Imports System.Math

Public Class SetScheduler
    ''' <summary>
    ''' Working array of the entries being edited. Entry i belongs to list row i, so both must be
    ''' added and removed together. It is Nothing when there are no entries, which btnOk_Click reads
    ''' as no scheduling at all.
    ''' </summary>
    Public Schedulers As Main.Scheduler()
    ''' <summary>
    ''' While True, SomethingChanged, the value TextChanged handlers and lwScheduler_ItemChecked
    ''' return early, so filling controls or rows from code does not schedule a save.
    ''' TimerUpdateEvents_Tick also skips its refresh while it is set.
    ''' </summary>
    Public IsUpdating As Boolean

    ''' <summary>
    ''' Reference time of the current GetNextStartEnd call, taken from its starttime argument.
    ''' GetNextDateForDay compares against it, so it only has meaning during that call.
    ''' </summary>
    Private _CurrentTime As DateTime = Now
    ''' <summary>
    ''' Wall-clock time taken at the start of each GetNextStartEnd call. GetNextEvent measures
    ''' against it, and the From-To branches use its date to compare times of day.
    ''' </summary>
    Private _NowTime As DateTime = Now
    Dim bytes() As Byte = {1, 2, 4, 8, 16, 32, 64}

    ''' <summary>
    ''' Sets up the form each time it is shown: sizes, value lists, one row per command entry and
    ''' the periodic refresh.
    ''' </summary>
    Private Sub SetScheduler_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Minimum and maximum width are equal, so only the height can change, between 520 and 1200
        ' pixels.
        MaximumSize = New Size(Width, 1200)
        MinimumSize = New Size(Width, 520)
        ' The second column takes whatever width the first leaves, so the next-start text is not
        ' cut off. The same line runs after add, delete and resize.
        lwScheduler.Columns(1).Width = lwScheduler.ClientRectangle.Width - lwScheduler.Columns(0).Width
        cbEveryValue.Items.Clear()
        cbForValue.Items.Clear()
        ' Offers 1 to 60 as choices for the every, for and repeat values. Other numbers can still
        ' be typed, limited to digit and edit keys by cbEveryWhat_KeyDown.
        For i As Integer = 1 To 60
            cbEveryValue.Items.Add(i)
            cbForValue.Items.Add(i)
            cbRepeatValue.Items.Add(i)
        Next

        lwScheduler.Items.Clear()
        ' The form edits a clone of the command's array. Only btnOk_Click assigns entries back to
        ' the command.
        If AddMacro.CurrentCommand.Schedulers IsNot Nothing Then Schedulers = (CType(AddMacro.CurrentCommand.Schedulers.Clone, Main.Scheduler()))
        ' Set before rows are added, so that checking each row does not let
        ' lwScheduler_ItemChecked overwrite Active or recompute.
        IsUpdating = True
        If Schedulers IsNot Nothing Then
            For Each schedule As Main.Scheduler In Schedulers
                ' Column 0 holds the 1-based row number. Column 1 holds the text SetNextStart
                ' returns for the entry.
                lwScheduler.Items.Add(CStr(lwScheduler.Items.Count + 1)).SubItems.Add(SetNextStart(schedule))
                lwScheduler.Items(lwScheduler.Items.Count - 1).Checked = schedule.Active
            Next
            IsUpdating = False
            ' Selecting the first row raises lwScheduler_SelectedIndexChanged, which loads that
            ' entry into the controls.
            If lwScheduler.Items.Count > 0 Then lwScheduler.Items(0).Selected = True
        End If
        ' Enables or disables the edit controls to match whether a row is selected.
        CheckEnabled()

        ' Starts the periodic refresh of all rows. SetScheduler_FormClosing stops it.
        TimerUpdateEvents.Enabled = True

    End Sub

    ''' <summary>
    ''' Appends a new entry and its row, selects it, and shows its next start.
    ''' </summary>
    Private Sub BtnAddScheduleEntry_Click(sender As Object, e As EventArgs) Handles BtnAddScheduleEntry.Click
        ' Keeps lwScheduler_ItemChecked and SomethingChanged from acting while the new row is
        ' checked and selected and the controls receive its defaults.
        IsUpdating = True
        lwScheduler.Items.Add(CStr(lwScheduler.Items.Count + 1)).SubItems.Add("None")
        ' The upper bound given to ReDim is the old count, so the array grows by exactly one. With
        ' 2 entries, ReDim Preserve Schedulers(2) gives 3, and the new one sits at index 2,
        ' matching the new row.
        If Schedulers Is Nothing Then ReDim Schedulers(0) Else ReDim Preserve Schedulers(Schedulers.Count)
        ' Defaults for a new entry: active, starting now, with a one-hour From-To window and an
        ' end one hour ahead. The other options are not set here.
        With Schedulers(Schedulers.Count - 1)
            .Active = True
            .StartDate = Now
            .StartTime = Now
            .FromToTimeStart = Now
            .FromToTimeEnd = Now.AddHours(1)
            .EndDateTime = Now.AddHours(1)
        End With
        lwScheduler.Items(lwScheduler.Items.Count - 1).Checked = True
        ' Selecting raises lwScheduler_SelectedIndexChanged, which loads these defaults into the
        ' controls.
        lwScheduler.Items(lwScheduler.Items.Count - 1).Selected = True
        IsUpdating = False

        ' Runs after IsUpdating is cleared. The selected row is the new one, so its index is also
        ' the new entry's index.
        lwScheduler.SelectedItems(0).SubItems(1).Text = SetNextStart(Schedulers(lwScheduler.SelectedItems(0).Index))

        lwScheduler.Columns(1).Width = lwScheduler.ClientRectangle.Width - lwScheduler.Columns(0).Width
    End Sub

    ''' <summary>
    ''' The delete button and the four edit groups are usable only while a row is selected, because
    ''' every save and load works on the selected row's entry.
    ''' </summary>
    Private Sub CheckEnabled()
        If lwScheduler.SelectedItems.Count = 0 Then
            'no scheduler selected
            BtnDeleteScheduleEntry.Enabled = False
            GroupBox1.Enabled = False
            GroupBox2.Enabled = False
            GroupBox3.Enabled = False
            GroupBox4.Enabled = False
        Else
            'Scheduler selected
            BtnDeleteScheduleEntry.Enabled = True
            GroupBox1.Enabled = True
            GroupBox2.Enabled = True
            GroupBox3.Enabled = True
            GroupBox4.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Also raised when the selection is cleared, for example while rows are removed. In that case
    ''' only the controls are disabled.
    ''' </summary>
    Private Sub lwScheduler_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lwScheduler.SelectedIndexChanged
        CheckEnabled()
        If lwScheduler.SelectedItems.Count = 0 Then Exit Sub
        'user wants to change schedule for other command
        IsUpdating = True
        ' Loads the newly selected entry into the controls. The flag stops those control changes
        ' from being saved straight back.
        GetGUIEntries()
        IsUpdating = False

    End Sub

    ''' <summary>
    ''' Commits the edited array to the command, or clears the command's scheduling when no entries
    ''' remain, then closes the form.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        If Schedulers IsNot Nothing Then
            'Save schedule settings to command
            AddMacro.CurrentCommand.Schedulers = CType(Schedulers.Clone, Main.Scheduler())
            AddMacro.CurrentCommand.UseScheduler = True
        Else
            'User defined no schedulers, remove scheduler stuff from command
            AddMacro.CurrentCommand.Schedulers = Nothing
            AddMacro.CurrentCommand.UseScheduler = False
        End If
        AddMacro.UpdateMe(False, False)
        Close()
    End Sub

    ''' <summary>
    ''' Returns a two-element array {start, end} for the occurrence of schedule that is current or
    ''' next at starttime. It builds a start from the start date and a time of day, moves it to an
    ''' allowed weekday, derives the length from For or From-To, and moves on to the current or next
    ''' Every interval. It then applies the repeat state and the end overrides. It changes
    ''' RepeatCount, LastEvent and HasStarted on the passed entry, and sets _CurrentTime and
    ''' _NowTime, which GetNextDateForDay and GetNextEvent read.
    ''' </summary>
    Private Function GetNextStartEnd(ByRef schedule As Main.Scheduler, ByRef starttime As DateTime) As DateTime()
        _CurrentTime = starttime
        _NowTime = Now

        Dim nextstart As Date
        Dim nextend As Date
        Dim prevstart As Date
        Dim timespan As TimeSpan

        'Fallback values
        nextend = Date.MinValue

        'Start day defined ?
        If schedule.StartDayChecked = True Then nextstart = schedule.StartDate Else nextstart = starttime

        ' Until it is merged into nextstart below, nextend only carries a time of day: the At
        ' time, else the From time, else midnight. Its date part is not used.
        If schedule.StartTimeChecked = True Then
            'Start time defined
            nextend = New Date(_NowTime.Year, _NowTime.Month, _NowTime.Day, schedule.StartTime.Hour, schedule.StartTime.Minute, schedule.StartTime.Second)
        Else
            If schedule.FromToChecked Then
                'From-To time defined. Use the start time from this range. We can make it that simple, because
                'if we are later than the end of our range, we add one day to it (see GetNextEvent function)
                nextend = New Date(_NowTime.Year, _NowTime.Month, _NowTime.Day, schedule.FromToTimeStart.Hour, schedule.FromToTimeStart.Minute, schedule.FromToTimeStart.Second)
            Else
                'Nothing defined. Use the earliest possible start of the year
                nextend = New Date(Now.Year, 1, 1, 0, 0, 0)
            End If
        End If

        ' Takes the date of nextstart and the time of nextend. Example: with no start day,
        ' starttime 5 March 14:20 and At 09:00 give 5 March 09:00, which lies before starttime.
        ' The weekday and Every steps may move it on.
        nextstart = New Date(nextstart.Year, nextstart.Month, nextstart.Day, nextend.Hour, nextend.Minute, nextend.Second)

        ' Weekday is a bit mask: Monday 1, Tuesday 2, Wednesday 4, Thursday 8, Friday 16, Saturday
        ' 32, Sunday 64, as written by SaveGUIEntries. Today's bit counts while today's start is not
        ' past yet. Otherwise the following days are checked in order through Sunday, then from
        ' Monday on. The last choice is today's weekday one week later.
        If schedule.Weekday > 0 Then
            ' The case follows the wall-clock weekday (Now). The today test in each case, and
            ' GetNextDateForDay, compare against _CurrentTime instead.
            Select Case Now.DayOfWeek
                Case DayOfWeek.Monday

                    If ((schedule.Weekday And 1) = 1) And (nextstart >= _CurrentTime) Then
                        'Monday
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Monday, nextstart)
                    ElseIf (schedule.Weekday And 2) = 2 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Tuesday, nextstart)
                    ElseIf (schedule.Weekday And 4) = 4 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Wednesday, nextstart)
                    ElseIf (schedule.Weekday And 8) = 8 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Thursday, nextstart)
                    ElseIf (schedule.Weekday And 16) = 16 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Friday, nextstart)
                    ElseIf (schedule.Weekday And 32) = 32 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Saturday, nextstart)
                    ElseIf (schedule.Weekday And 64) = 64 Then
                        'Start next week, on sunday
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Sunday, nextstart)
                    ElseIf (schedule.Weekday And 1) = 1 Then
                        ' Fallback to today's own bit. DaysToAdd returns 7 for equal days, so with
                        ' only Monday set, a Monday 09:00 start checked at 10:00 becomes the next
                        ' Monday 09:00.
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Monday, nextstart)
                    End If
                Case DayOfWeek.Tuesday
                    If ((schedule.Weekday And 2) = 2) And (nextstart >= _CurrentTime) Then
                        'Tuesday
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Tuesday, nextstart)
                    ElseIf (schedule.Weekday And 4) = 4 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Wednesday, nextstart)
                    ElseIf (schedule.Weekday And 8) = 8 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Thursday, nextstart)
                    ElseIf (schedule.Weekday And 16) = 16 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Friday, nextstart)
                    ElseIf (schedule.Weekday And 32) = 32 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Saturday, nextstart)
                    ElseIf (schedule.Weekday And 64) = 64 Then
                        'Start next week, on sunday
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Sunday, nextstart)
                    ElseIf (schedule.Weekday And 1) = 1 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Monday, nextstart)
                    ElseIf (schedule.Weekday And 2) = 2 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Tuesday, nextstart)
                    End If
                Case DayOfWeek.Wednesday
                    ' Example: Wednesday 10:00, mask 17 (Monday 1 + Friday 16), start Wednesday
                    ' 09:00. Bits 4 and 8 are clear and bit 16 is set, so GetNextDateForDay adds
                    ' DaysToAdd(Wednesday, Friday) = 7 - 3 + 5 = 9, Mod 7 = 2 days, giving Friday
                    ' 09:00.
                    If ((schedule.Weekday And 4) = 4) And (nextstart >= _CurrentTime) Then
                        'Wednesday
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Wednesday, nextstart)
                    ElseIf (schedule.Weekday And 8) = 8 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Thursday, nextstart)
                    ElseIf (schedule.Weekday And 16) = 16 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Friday, nextstart)
                    ElseIf (schedule.Weekday And 32) = 32 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Saturday, nextstart)
                    ElseIf (schedule.Weekday And 64) = 64 Then
                        'Start next week, on sunday
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Sunday, nextstart)
                    ElseIf (schedule.Weekday And 1) = 1 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Monday, nextstart)
                    ElseIf (schedule.Weekday And 2) = 2 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Tuesday, nextstart)
                    ElseIf (schedule.Weekday And 4) = 4 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Wednesday, nextstart)
                    End If
                Case DayOfWeek.Thursday
                    If ((schedule.Weekday And 8) = 8) And (nextstart >= _CurrentTime) Then
                        'Thursday
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Thursday, nextstart)
                    ElseIf (schedule.Weekday And 16) = 16 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Friday, nextstart)
                    ElseIf (schedule.Weekday And 32) = 32 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Saturday, nextstart)
                    ElseIf (schedule.Weekday And 64) = 64 Then
                        'Start next week, on sunday
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Sunday, nextstart)
                    ElseIf (schedule.Weekday And 1) = 1 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Monday, nextstart)
                    ElseIf (schedule.Weekday And 2) = 2 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Tuesday, nextstart)
                    ElseIf (schedule.Weekday And 4) = 4 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Wednesday, nextstart)
                    ElseIf (schedule.Weekday And 8) = 8 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Thursday, nextstart)
                    End If
                Case DayOfWeek.Friday
                    If ((schedule.Weekday And 16) = 16) And (nextstart >= _CurrentTime) Then
                        'Friday
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Friday, nextstart)
                    ElseIf (schedule.Weekday And 32) = 32 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Saturday, nextstart)
                    ElseIf (schedule.Weekday And 64) = 64 Then
                        'Start next week, on sunday
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Sunday, nextstart)
                    ElseIf (schedule.Weekday And 1) = 1 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Monday, nextstart)
                    ElseIf (schedule.Weekday And 2) = 2 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Tuesday, nextstart)
                    ElseIf (schedule.Weekday And 4) = 4 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Wednesday, nextstart)
                    ElseIf (schedule.Weekday And 8) = 8 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Thursday, nextstart)
                    ElseIf (schedule.Weekday And 16) = 16 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Friday, nextstart)
                    End If
                Case DayOfWeek.Saturday
                    If ((schedule.Weekday And 32) = 32) And (nextstart >= _CurrentTime) Then
                        'Saturday
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Saturday, nextstart)
                    ElseIf (schedule.Weekday And 64) = 64 Then
                        'Start next week, on sunday
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Sunday, nextstart)
                    ElseIf (schedule.Weekday And 1) = 1 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Monday, nextstart)
                    ElseIf (schedule.Weekday And 2) = 2 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Tuesday, nextstart)
                    ElseIf (schedule.Weekday And 4) = 4 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Wednesday, nextstart)
                    ElseIf (schedule.Weekday And 8) = 8 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Thursday, nextstart)
                    ElseIf (schedule.Weekday And 16) = 16 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Friday, nextstart)
                    ElseIf (schedule.Weekday And 32) = 32 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Saturday, nextstart)
                    End If
                Case DayOfWeek.Sunday
                    ' Sunday closes the mask's week, so all other bits are tried from Monday on,
                    ' and Sunday itself comes last, one week later.
                    If ((schedule.Weekday And 64) = 64) And (nextstart >= _CurrentTime) Then
                        'Sunday
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Sunday, nextstart)
                    ElseIf (schedule.Weekday And 1) = 1 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Monday, nextstart)
                    ElseIf (schedule.Weekday And 2) = 2 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Tuesday, nextstart)
                    ElseIf (schedule.Weekday And 4) = 4 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Wednesday, nextstart)
                    ElseIf (schedule.Weekday And 8) = 8 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Thursday, nextstart)
                    ElseIf (schedule.Weekday And 16) = 16 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Friday, nextstart)
                    ElseIf (schedule.Weekday And 32) = 32 Then
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Saturday, nextstart)
                    ElseIf (schedule.Weekday And 64) = 64 Then
                        'Start next week, on sunday
                        nextstart = GetNextDateForDay(nextstart, DayOfWeek.Sunday, nextstart)
                    End If
            End Select
        End If

        ' For gives a length after the start: unit 0 is seconds, 1 minutes and 2 hours, as listed
        ' in cbForUnit. Example: 15 minutes from 09:00 ends at 09:15. Any other unit leaves a zero
        ' length.
        If schedule.ForTimeChecked Then
            'Schedule also has an "for" time defined
            'then use it to add to the start date to get
            'the schedule end
            nextend = nextstart
            Select Case schedule.ForUnit
                Case 0
                    nextend = DateAdd(DateInterval.Second, schedule.ForValue, nextstart)
                Case 1
                    nextend = DateAdd(DateInterval.Minute, schedule.ForValue, nextstart)
                Case 2
                    nextend = DateAdd(DateInterval.Hour, schedule.ForValue, nextstart)
            End Select
        ElseIf schedule.FromToChecked Then
            'Schedule also has an from-to time defined
            'then use them to add to the start date to get
            'the schedule end (after start time, there must end at same day, or at next day)
            Dim addday As Integer = 0
            ' From and To at the same time of day give a zero-length window. Otherwise it ends at
            ' To, on the start's day, or the next day when To is not after From. Example: From
            ' 22:00 to 02:00, starting 5 March 22:00, ends 6 March 02:00.
            If New Date(_NowTime.Year, _NowTime.Month, _NowTime.Day, schedule.FromToTimeStart.Hour, schedule.FromToTimeStart.Minute, schedule.FromToTimeStart.Second) = New Date(_NowTime.Year, _NowTime.Month, _NowTime.Day, schedule.FromToTimeEnd.Hour, schedule.FromToTimeEnd.Minute, schedule.FromToTimeEnd.Second) Then
                nextend = nextstart
            Else
                If Not New Date(_NowTime.Year, _NowTime.Month, _NowTime.Day, schedule.FromToTimeEnd.Hour, schedule.FromToTimeEnd.Minute, schedule.FromToTimeEnd.Second) > New Date(_NowTime.Year, _NowTime.Month, _NowTime.Day, schedule.FromToTimeStart.Hour, schedule.FromToTimeStart.Minute, schedule.FromToTimeStart.Second) Then addday = 1
                nextend = nextstart.Date.AddDays(addday).Add(New TimeSpan(schedule.FromToTimeEnd.Hour, schedule.FromToTimeEnd.Minute, schedule.FromToTimeEnd.Second))
            End If
        Else
            'if nothing is defined, then schedule ends as soon as it starts
            nextend = nextstart
        End If

        ' Length of one occurrence, kept so the end can be rebuilt after Every moves the start. It
        ' is zero when neither For nor From-To is set, and GetNextEvent treats a zero range as no
        ' range.
        timespan = nextend - nextstart

        If schedule.EveryChecked = True Then
            'if we want to repeat the schedule every xxx
            nextstart = GetNextEvent(schedule, nextstart, timespan)
        End If

        'the schedule ends one time span after its start
        nextend = nextstart + timespan

        'when repeat is enabled, and we already have an event,
        'then calc the next repeat event.
        If schedule.RepeatChecked = True And schedule.LastEvent <> Date.MinValue Then
            'Prüfen ob RepeatTimeout hochgezählt wurde
            If schedule.RepeatCount - 1 > 0 Or schedule.RepeatTimes = 0 Then
                ' Reached when RepeatTimes is 0, which means no limit, or when RepeatCount is
                ' above 1. Example: a count of 3 allows this pass and leaves 2, while a count of 1
                ' goes to the Else branch and ends the cycle.
                If schedule.RepeatTimes > 0 Then
                    schedule.RepeatCount -= 1
                End If

                ' Kept so that, if the repeat would fall outside this occurrence, the occurrence
                ' itself can be returned.
                prevstart = nextstart

                'Prüfen ob nächster RepeatTimeout nach Ende
                Select Case schedule.RepeatUnit
                    Case 0
                        ' Repeats step from LastEvent, not from the occurrence start: unit 0 is
                        ' seconds, 1 minutes and 2 hours. Example: LastEvent 14:40 with every 5
                        ' minutes gives 14:45.
                        nextstart = DateAdd(DateInterval.Second, schedule.RepeatValue, schedule.LastEvent)
                    Case 1
                        nextstart = DateAdd(DateInterval.Minute, schedule.RepeatValue, schedule.LastEvent)
                    Case 2
                        nextstart = DateAdd(DateInterval.Hour, schedule.RepeatValue, schedule.LastEvent)
                End Select

                ' This return leaves before the End date and End time overrides further down are
                ' applied.
                If nextstart >= nextend Then
                    'nextstart is after end, so there will be no repeat
                    schedule.RepeatCount = -1
                    schedule.LastEvent = Date.MinValue
                    schedule.HasStarted = False
                    Return New Date() {prevstart, nextend}
                Else
                    'nextstart is next repeat, check wether it is also already outdated) (go on with next one then
                    If nextstart < Now Then
                        schedule.RepeatCount = -1
                        schedule.LastEvent = Date.MinValue
                        schedule.HasStarted = False
                    Else
                        ' The repeat becomes a zero-length event: start and end are both the
                        ' repeat time, for example 14:45 to 14:45.
                        nextend = nextstart
                    End If
                End If
            Else
                ' The count has run out. LastEvent stays, so no new cycle is seeded in this
                ' occurrence; the run at the next occurrence sets the count again.
                schedule.RepeatCount = -1
                schedule.HasStarted = False
            End If
        Else
            ' On the first pass with repeat enabled, LastEvent is seeded with the current time cut
            ' to the repeat unit, and the first repeat follows one interval later. Example:
            ' minutes, every 5, at 14:37:42 gives LastEvent 14:37:00 and next start 14:42:00. This
            ' is skipped with From-To, whose start is already set, and for an occurrence that
            ' starts later: its first run is at its start.
            If schedule.RepeatChecked = True AndAlso schedule.FromToChecked = False AndAlso nextstart < _CurrentTime Then
                ' Cutting to the unit aligns repeats to whole units. Example: hours, every 2, at
                ' 14:37 gives LastEvent 14:00 and next start 16:00.
                Select Case schedule.RepeatUnit
                    Case 0
                        'Second, set the last event to the current time, rounded to seconds
                        schedule.LastEvent = New Date(_CurrentTime.Year, _CurrentTime.Month, _CurrentTime.Day, _CurrentTime.Hour, _CurrentTime.Minute, _CurrentTime.Second)
                        'And set the nextstart to the first event after this
                        nextstart = DateAdd(DateInterval.Second, schedule.RepeatValue, schedule.LastEvent)
                    Case 1
                        schedule.LastEvent = New Date(_CurrentTime.Year, _CurrentTime.Month, _CurrentTime.Day, _CurrentTime.Hour, _CurrentTime.Minute, 0)
                        nextstart = DateAdd(DateInterval.Minute, schedule.RepeatValue, schedule.LastEvent)
                    Case 2
                        schedule.LastEvent = New Date(_CurrentTime.Year, _CurrentTime.Month, _CurrentTime.Day, _CurrentTime.Hour, 0, 0)
                        nextstart = DateAdd(DateInterval.Hour, schedule.RepeatValue, schedule.LastEvent)
                End Select
            End If 'otherising we already defined nextstart from FromToChecked, so nothing to do here
        End If

        ' End date replaces only the date of nextend and End time only its time of day, so with
        ' both set the end is EndDateTime to the second. Example: nextend 5 March 10:00 with End
        ' date 9 March gives 9 March 10:00.
        If schedule.EndDateChecked = True Then nextend = New Date(schedule.EndDateTime.Year, schedule.EndDateTime.Month, schedule.EndDateTime.Day, nextend.Hour, nextend.Minute, nextend.Second)
        If schedule.EndTimeChecked = True Then nextend = New Date(nextend.Year, nextend.Month, nextend.Day, schedule.EndDateTime.Hour, schedule.EndDateTime.Minute, schedule.EndDateTime.Second)

        'return result
        GetNextStartEnd = New Date() {nextstart, nextend}

    End Function

    ''' <summary>
    ''' Works out the display text for one entry and stores the time it stands for in NextEvent,
    ''' which is Date.MinValue when there is none. Times are compared at whole seconds. A running or
    ''' zero-length event at or before now is shown with "(now)". When the entry's HasStarted flag
    ''' was set, the current occurrence counts as handled, and later ones are searched one second
    ''' past each end. Any exception gives "Not defined".
    ''' </summary>
    Public Function SetNextStart(ByRef schedule As Main.Scheduler) As String
        Try
            ' Inactive entries get no next event; the rest of their state is left as it is.
            If schedule.Active = False Then
                schedule.NextEvent = Date.MinValue
                SetNextStart = "Not active"
                Exit Function
            End If

            ' HasStarted is read once and cleared, so it affects only this call. The local copy
            ' drives the searches below.
            Dim hasstarted As Boolean = False
            If schedule.HasStarted = True Then
                hasstarted = True
                schedule.HasStarted = False
            End If

            ' Milliseconds are dropped so that equality tests with the whole-second times computed
            ' by GetNextStartEnd can hold.
            Dim currenttime As DateTime = New Date(Now.Year, Now.Month, Now.Day, Now.Hour, Now.Minute, Now.Second, 0)
            Dim result() As DateTime = GetNextStartEnd(schedule, currenttime)
            Dim nextstart As Date = result(0)
            Dim nextend As Date = result(1)

            ' An end that is already past means no future occurrence was found.
            If nextend < currenttime Then
                'next end is before current time => no valid next start possible
                schedule.NextEvent = Date.MinValue
                SetNextStart = "None"
                Exit Function
            ElseIf nextstart = nextend And nextstart <= currenttime Then
                'current end is now
                If hasstarted = True Then
                    'we already have a start in current time, so wait until "next" time
                    'to continue.
                    currenttime = nextend.AddSeconds(1)
                    ' Steps through occurrences. Each zero-length one not after the probe time
                    ' moves the probe one second past it, and a window that holds the probe is
                    ' reported as running. Anything later leaves the loop for the usual formatting
                    ' below.
                    Do While True
                        result = GetNextStartEnd(schedule, currenttime)
                        nextstart = result(0)
                        nextend = result(1)
                        If nextstart = nextend And nextstart <= currenttime Then
                            'no luck. Set a new current time and search again..
                            currenttime = nextend.AddSeconds(1)
                        ElseIf nextstart <= currenttime And nextend >= currenttime Then
                            'Now we have an start at the current schedule
                            schedule.NextEvent = currenttime
                            ' currenttime is the probe here, so the text starts one second after
                            ' the handled occurrence's end.
                            SetNextStart = CStr(currenttime) + " (now) until " + CStr(nextend)
                            Exit Function
                        Else
                            'the new current time is in the next schedule. Handle it like usual
                            Exit Do
                        End If
                    Loop
                Else
                    ' Without HasStarted, a zero-length event due at or before now is shown as
                    ' happening now.
                    schedule.NextEvent = currenttime
                    SetNextStart = CStr(currenttime) + " (now)"
                    Exit Function
                End If
            Else
                ' A window that holds now. Without HasStarted it is reported as running until its
                ' end.
                If nextstart <= currenttime And nextend >= currenttime Then
                    'Now we have an start at the current schedule
                    If hasstarted = True Then
                        'we already have a start in current time, so wait until "next" time
                        'to continue.
                        currenttime = nextend.AddSeconds(1)
                        ' Same search as for zero-length events: the running window counts as
                        ' handled, so probing starts one second past its end.
                        Do While True
                            result = GetNextStartEnd(schedule, currenttime)
                            nextstart = result(0)
                            nextend = result(1)
                            If nextstart = nextend And nextstart <= currenttime Then
                                'no luck. Set a new current time and search again..
                                currenttime = nextend.AddSeconds(1)
                            ElseIf nextstart <= currenttime And nextend >= currenttime Then
                                'Now we have an start at the current schedule
                                schedule.NextEvent = currenttime
                                SetNextStart = CStr(currenttime) + " (now) until " + CStr(nextend)
                                Exit Function
                            Else
                                'the new current time is in the next schedule. Handle it like usual
                                Exit Do
                            End If
                        Loop
                    Else
                        schedule.NextEvent = currenttime
                        SetNextStart = CStr(currenttime) + " (now) until " + CStr(nextend)
                        Exit Function
                    End If
                End If
            End If

            ' Usual formatting: a single time for zero-length events, the end alone when it comes
            ' before the start, and otherwise start until end.
            If nextstart = nextend Then
                schedule.NextEvent = nextstart
                SetNextStart = nextstart.ToString
            ElseIf nextend < nextstart Then
                schedule.NextEvent = nextend
                SetNextStart = nextend.ToString
            Else
                schedule.NextEvent = nextstart
                SetNextStart = CStr(nextstart) + " until " + CStr(nextend)
            End If
        Catch ex As Exception
            ' Any exception in the calculation goes to exit_, which marks the entry as having no
            ' next event.
            GoTo exit_
        End Try

        Exit Function

exit_:
        schedule.NextEvent = Date.MinValue
        SetNextStart = "Not defined"
    End Function

    ''' <summary>
    ''' Reads _CurrentTime, so this is only meaningful while GetNextStartEnd runs. If today is the
    ''' wanted day and startTime is not past yet, startTime is returned as it is. Otherwise the
    ''' date moves to the next such weekday and keeps startDate's time of day.
    ''' </summary>
    Function GetNextDateForDay(ByVal startDate As Date, ByVal desiredDay As DayOfWeek, ByVal startTime As DateTime) _
    As Date

        If _CurrentTime.DayOfWeek = desiredDay And startTime >= _CurrentTime Then
            Return (startTime)
        Else
            ' Example: startDate Friday 09:00 and desired Monday give DaysToAdd(5, 1) = 7 - 5 + 1
            ' = 3, so the result is Monday 09:00.
            Return startDate.AddDays(DaysToAdd(startDate.DayOfWeek, desiredDay))
        End If

    End Function

    ''' <summary>
    ''' Counts the days from current forward to desired, in the range 1 to 7. Equal days give 7,
    ''' never 0, so the result is always a later date. DayOfWeek counts Sunday 0 to Saturday 6.
    ''' Examples: Monday to Wednesday is 7 - 1 + 3 = 9, and Mod 7 gives 2; Wednesday to Monday is 7
    ''' - 3 + 1 = 5; Saturday to Saturday is 7.
    ''' </summary>
    Public Shared Function DaysToAdd(ByVal current As DayOfWeek, ByVal desired As DayOfWeek) As Integer
        Dim c As Integer = current
        Dim d As Integer = desired
        Dim dif As Integer = 7 - c + d
        If dif > 7 Then Return dif Mod 7 Else Return dif
    End Function

    ''' <summary>
    ''' EveryUnit follows cbEveryUnit: 0 days, 1 weeks (7 × EveryValue days), 2 months. The loop
    ''' steps forward one interval at a time, so an EveryValue below 1 counts as 1, as
    ''' GetGUIEntries shows 1 in place of 0.
    ''' </summary>
    Private Function GetNextEvent(ByRef schedule As Main.Scheduler, ByVal lastevent As Date, Optional ByVal range As TimeSpan = Nothing) As Date
        Dim result As DateTime
        Dim every As Integer = Math.Max(1, schedule.EveryValue)
        Do While True
            Select Case schedule.EveryUnit
                Case 0
                    result = DateAdd(DateInterval.Day, every, lastevent)
                Case 1
                    result = DateAdd(DateInterval.Day, every * 7, lastevent)
                Case 2
                    result = DateAdd(DateInterval.Month, every, lastevent)
            End Select
            ' TimeSpan Nothing is zero, so this branch covers occurrences with a length, and one
            ' still running counts as current. Example: daily, first start 1 March 09:00, one
            ' hour, now 3 March 09:30, so the threshold is 08:30. 2 March 09:00 lies before it and
            ' 3 March 09:00 does not. Since 2 March is not after the threshold, the running 3
            ' March 09:00 is returned.
            If range <> Nothing Then
                'check wether the start of the current event is now inside the current event
                If result < _NowTime - range Then
                    'no. Look for the next event
                    lastevent = result
                    Continue Do
                Else
                    ' lastevent is current when its window still ends after now. This is how a
                    ' first start that lies in the future comes back unchanged.
                    If lastevent > _NowTime - range Then
                        Return lastevent
                    Else
                        'event started before schedule start time, but is still running
                        Return result
                    End If
                End If
            Else
                ' With no range, the loop steps until the candidate is at or after now. Example:
                ' daily 09:00 from 1 March, now 3 March 10:00: 2 and 3 March are passed, and 4
                ' March 09:00 stops the loop.
                If result < _NowTime Then
                    lastevent = result
                Else
                    Exit Do
                End If
            End If
        Loop

        ' A first start still in the future is returned as it is; otherwise the first candidate at
        ' or after now is returned.
        If lastevent > _NowTime Then
            'We are in the middle of an event
            Return lastevent
        Else
            'after the event
            Return result
        End If
    End Function

    ''' <summary>
    ''' From-To excludes both At and For. Checking it clears them and locks the For controls, while
    ''' unchecking only unlocks For. Clearing those boxes raises their own handlers.
    ''' </summary>
    Private Sub cbFromEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles cbFromEnabled.CheckedChanged
        SomethingChanged(Me, Nothing)
        If cbFromEnabled.Checked = False Then
            'user disabled a-to.; allow for
            TableLayoutPanelFor.Enabled = True
        Else
            'user enabled a-to, disable "at" and "for"
            cbAtEnabled.Checked = False
            cbForEnabled.Checked = False
            TableLayoutPanelFor.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' At and From-To both supply the start time of day, so checking At clears From-To.
    ''' </summary>
    Private Sub cbAtEnabled_CheckedChanged_1(sender As Object, e As EventArgs) Handles cbAtEnabled.CheckedChanged
        SomethingChanged(Me, Nothing)
        If cbAtEnabled.Checked = True Then
            'At
            cbFromEnabled.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' For and From-To both set the length, so checking For clears From-To and locks its controls.
    ''' </summary>
    Private Sub cbForEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles cbForEnabled.CheckedChanged
        SomethingChanged(Me, Nothing)
        If cbForEnabled.Checked = False Then
            'user disabled for; allow from-to
            TableLayoutPanelFrom.Enabled = True
        Else
            'user enabled for; disable from-to
            cbFromEnabled.Checked = False
            TableLayoutPanelFrom.Enabled = False

        End If
    End Sub

    Private Sub cbStartDay_CheckedChanged(sender As Object, e As EventArgs) Handles cbStartDay.CheckedChanged
        SomethingChanged(Me, Nothing)
        CheckDisableWeekdays()
    End Sub

    ''' <summary>
    ''' Both states recheck the weekday lock; CheckDisableWeekdays reads the box state itself.
    ''' </summary>
    Private Sub cbEveryEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles cbEveryEnabled.CheckedChanged
        SomethingChanged(Me, Nothing)
        If cbEveryEnabled.Checked = False Then
            CheckDisableWeekdays()
        Else
            CheckDisableWeekdays()
        End If
    End Sub

    ''' <summary>
    ''' Raised for the unit list cbEveryUnit, whatever the handler's name says. The unit decides
    ''' whether weekdays can be picked.
    ''' </summary>
    Private Sub cbEveryValue_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbEveryUnit.SelectedIndexChanged
        SomethingChanged(Me, Nothing)
        CheckDisableWeekdays()
    End Sub

    ''' <summary>
    ''' With Every on and unit index 3, the weekday boxes are cleared and locked, so SaveGUIEntries
    ''' stores a weekday mask of 0. Any other choice unlocks them without restoring earlier ticks.
    ''' Each cleared box raises SomethingChanged.
    ''' </summary>
    Private Sub CheckDisableWeekdays()
        If cbEveryEnabled.Checked = True And cbEveryUnit.SelectedIndex = 3 Then
            'we repeat every years
            If CBMo.Checked = True Then CBMo.Checked = False
            If CBTu.Checked = True Then CBTu.Checked = False
            If CBWe.Checked = True Then CBWe.Checked = False
            If CBTh.Checked = True Then CBTh.Checked = False
            If CBFr.Checked = True Then CBFr.Checked = False
            If CBSa.Checked = True Then CBSa.Checked = False
            If CBSu.Checked = True Then CBSu.Checked = False
            TableLayoutPanelWeekdays.Enabled = False
        Else
            TableLayoutPanelWeekdays.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Debounce for control changes. Turning TimerUpdate off and on restarts its interval, so a run
    ''' of quick changes ends in one save and recompute by TimerUpdate_Tick. Changes are ignored
    ''' when no row is selected and while code fills the controls.
    ''' </summary>
    Private Sub SomethingChanged(sender As Object, e As EventArgs) Handles CBMo.CheckedChanged, CBTu.CheckedChanged, CBWe.CheckedChanged, CBTh.CheckedChanged, CBFr.CheckedChanged, CBSa.CheckedChanged, CBSu.CheckedChanged, dtpStartDay.ValueChanged, cbEveryValue.SelectedIndexChanged, dtpAtTime.ValueChanged, dtpFromTime.ValueChanged, dtpToTime.ValueChanged, cbForUnit.TextChanged, dtpEndDate.ValueChanged, dtpEndTime.ValueChanged, cbEndAtEnabled.CheckedChanged, cbEndTimeEnabled.CheckedChanged, cbRepeatEnabled.CheckedChanged, nudRepeatTimes.ValueChanged, cbRepeatUnit.TextChanged, cbRepeatValue.SelectedIndexChanged, cbRepeatValue.TextChanged
        'User has made changes
        If lwScheduler.SelectedItems.Count = 0 Then Exit Sub
        If IsUpdating = True Then Exit Sub
        TimerUpdate.Enabled = False
        TimerUpdate.Enabled = True
    End Sub

    ''' <summary>
    ''' Typed every values only restart the save timer while the text is a number. Blank or partial
    ''' text leaves the entry as it was.
    ''' </summary>
    Private Sub cbEveryValue_TextChanged(sender As Object, e As EventArgs) Handles cbEveryValue.TextChanged
        If cbEveryValue.Text = "" Then Exit Sub
        If IsNumeric(cbEveryValue.Text) = False Then Exit Sub
        'User has made changes
        If lwScheduler.SelectedItems.Count = 0 Then Exit Sub
        If IsUpdating = True Then Exit Sub
        TimerUpdate.Enabled = False
        TimerUpdate.Enabled = True
    End Sub

    ''' <summary>
    ''' Same number-only rule as cbEveryValue_TextChanged, applied to the for value.
    ''' </summary>
    Private Sub cbForValue_TextChanged(sender As Object, e As EventArgs) Handles cbForValue.TextChanged
        If cbForValue.Text = "" Then Exit Sub
        If IsNumeric(cbForValue.Text) = False Then Exit Sub
        'User has made changes
        If lwScheduler.SelectedItems.Count = 0 Then Exit Sub
        If IsUpdating = True Then Exit Sub
        TimerUpdate.Enabled = False
        TimerUpdate.Enabled = True
    End Sub

    ''' <summary>
    ''' Copies every control into the entry of the selected row. It is the reverse of GetGUIEntries
    ''' and needs a selected row.
    ''' </summary>
    Private Sub SaveGUIEntries()
        With Schedulers(lwScheduler.SelectedItems(0).Index)
            .Active = lwScheduler.SelectedItems(0).Checked
            .StartDayChecked = cbStartDay.Checked
            .StartDate = dtpStartDay.Value
            ' Example: Monday, Wednesday and Sunday give 1 + 4 + 64 = 69. The plain assignment for
            ' Monday acts like the additions below because the mask was just zeroed.
            .Weekday = 0
            If CBMo.Checked Then .Weekday = 1
            If CBTu.Checked Then .Weekday += 2
            If CBWe.Checked Then .Weekday += 4
            If CBTh.Checked Then .Weekday += 8
            If CBFr.Checked Then .Weekday += 16
            If CBSa.Checked Then .Weekday += 32
            If CBSu.Checked Then .Weekday += 64
            .EveryChecked = cbEveryEnabled.Checked
            ' Non-numeric text leaves the stored value unchanged. Numbers beyond the Int32 range
            ' are clamped by CIntSave, and the for and repeat values follow the same rule.
            If IsNumeric(cbEveryValue.Text) Then .EveryValue = CIntSave(cbEveryValue.Text)
            .EveryUnit = CByte(cbEveryUnit.SelectedIndex)
            .StartTimeChecked = cbAtEnabled.Checked
            .StartTime = dtpAtTime.Value
            .FromToChecked = cbFromEnabled.Checked
            .FromToTimeStart = dtpFromTime.Value
            .FromToTimeEnd = dtpToTime.Value
            .ForTimeChecked = cbForEnabled.Checked
            If IsNumeric(cbForValue.Text) Then .ForValue = CIntSave(cbForValue.Text)
            ' For and repeat units are stored as list indexes: 0 seconds, 1 minutes, 2 hours, as
            ' GetNextStartEnd reads them.
            .ForUnit = CByte(cbForUnit.SelectedIndex)
            .RepeatChecked = cbRepeatEnabled.Checked
            ' A RepeatTimes of 0 counts as unlimited in GetNextStartEnd.
            .RepeatTimes = CInt(nudRepeatTimes.Value)
            If IsNumeric(cbRepeatValue.Text) Then .RepeatValue = CIntSave(cbRepeatValue.Text)
            .RepeatUnit = CByte(cbRepeatUnit.SelectedIndex)
            .EndDateChecked = cbEndAtEnabled.Checked
            .EndTimeChecked = cbEndTimeEnabled.Checked
            ' End date and end time come from two pickers and are joined into one value.
            ' GetNextStartEnd uses its date and its time of day separately.
            .EndDateTime = New DateTime(dtpEndDate.Value.Year, dtpEndDate.Value.Month, dtpEndDate.Value.Day, dtpEndTime.Value.Hour, dtpEndTime.Value.Minute, dtpEndTime.Value.Second)
        End With
    End Sub

    ''' <summary>
    ''' Clamps a numeric string to the Int32 range. For example, "3000000000" gives Int32.MaxValue
    ''' instead of an overflow in CInt.
    ''' </summary>
    Private Function CIntSave(ByRef value As String) As Integer
        If CLng(value) > Int32.MaxValue Then Return Int32.MaxValue
        If CLng(value) < Int32.MinValue Then Return Int32.MinValue
        Return CInt(value)
    End Function

    ''' <summary>
    ''' Loads the selected row's entry into the controls, the reverse of SaveGUIEntries. Zero values
    ''' are shown as 1. Units above 2 and negative RepeatTimes are reset in the entry itself before
    ''' being shown.
    ''' </summary>
    Private Sub GetGUIEntries()
        ' Stops the control events raised below from starting a save of half-loaded values.
        IsUpdating = True
        With Schedulers(lwScheduler.SelectedItems(0).Index)
            lwScheduler.SelectedItems(0).Checked = .Active
            cbStartDay.Checked = .StartDayChecked
            dtpStartDay.Value = .StartDate
            CBMo.Checked = False
            CBTu.Checked = False
            CBWe.Checked = False
            CBTh.Checked = False
            CBFr.Checked = False
            CBSa.Checked = False
            CBSu.Checked = False
            If (.Weekday And 1) = 1 Then CBMo.Checked = True
            If (.Weekday And 2) = 2 Then CBTu.Checked = True
            If (.Weekday And 4) = 4 Then CBWe.Checked = True
            If (.Weekday And 8) = 8 Then CBTh.Checked = True
            If (.Weekday And 16) = 16 Then CBFr.Checked = True
            If (.Weekday And 32) = 32 Then CBSa.Checked = True
            If (.Weekday And 64) = 64 Then CBSu.Checked = True
            cbEveryEnabled.Checked = .EveryChecked
            cbEveryValue.Text = CStr(.EveryValue)
            ' The text is compared with 0 as a number, which Option Strict Off allows.
            If cbEveryValue.Text = 0 Then cbEveryValue.Text = CStr(1)
            If .EveryUnit > 2 Then .EveryUnit = 0
            cbEveryUnit.SelectedIndex = .EveryUnit
            cbAtEnabled.Checked = .StartTimeChecked
            dtpAtTime.Value = .StartTime
            cbFromEnabled.Checked = .FromToChecked
            dtpFromTime.Value = .FromToTimeStart
            dtpToTime.Value = .FromToTimeEnd
            cbForEnabled.Checked = .ForTimeChecked
            cbForValue.Text = CStr(.ForValue)
            If cbForValue.Text = 0 Then cbForValue.Text = CStr(1)
            If .ForUnit > 2 Then .ForUnit = 0
            cbForUnit.SelectedIndex = .ForUnit
            cbEndAtEnabled.Checked = .EndDateChecked
            cbEndTimeEnabled.Checked = .EndTimeChecked
            cbRepeatEnabled.Checked = .RepeatChecked
            If .RepeatTimes < 0 Then .RepeatTimes = 0
            nudRepeatTimes.Value = .RepeatTimes
            cbRepeatValue.Text = CStr(.RepeatValue)
            If cbRepeatValue.Text = 0 Then cbRepeatValue.Text = CStr(1)
            If .RepeatUnit > 2 Then .RepeatUnit = 0
            cbRepeatUnit.SelectedIndex = .RepeatUnit
            ' Both pickers receive the whole EndDateTime. SaveGUIEntries later takes the date from
            ' the first picker and the time from the second.
            dtpEndDate.Value = .EndDateTime
            dtpEndTime.Value = .EndDateTime
        End With
        IsUpdating = True
    End Sub

    ''' <summary>
    ''' Removes the selected entry and its row at the same index, keeping both in step, then selects
    ''' the row before it.
    ''' </summary>
    Private Sub BtnDeleteScheduleEntry_Click(sender As Object, e As EventArgs) Handles BtnDeleteScheduleEntry.Click
        If lwScheduler.SelectedItems.Count = 0 Then Exit Sub
        Dim index As Integer = lwScheduler.SelectedItems(0).Index
        Schedulers = RemoveAt(Schedulers, lwScheduler.SelectedItems(0).Index)
        lwScheduler.Items.RemoveAt(lwScheduler.SelectedItems(0).Index)
        ' An empty array becomes Nothing, which btnOk_Click and TimerUpdateEvents_Tick treat as no
        ' entries.
        If Schedulers.Count = 0 Then Schedulers = Nothing
        ' Deleting the first row selects nothing, so the edit controls stay disabled until a row
        ' is picked.
        If index - 1 >= 0 Then lwScheduler.Items(index - 1).Selected = True
        lwScheduler.Columns(1).Width = lwScheduler.ClientRectangle.Width - lwScheduler.Columns(0).Width
    End Sub

    ''' <summary>
    ''' Ticking a row's box switches its entry on or off and refreshes its text at once. It uses the
    ''' ticked row's index, which need not be the selected row.
    ''' </summary>
    Private Sub lwScheduler_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles lwScheduler.ItemChecked
        If lwScheduler.SelectedItems.Count = 0 Then Exit Sub
        If IsUpdating = True Then Exit Sub
        Schedulers(e.Item.Index).Active = e.Item.Checked
        lwScheduler.Items(e.Item.Index).SubItems(1).Text = SetNextStart(Schedulers(e.Item.Index))

    End Sub

    ''' <summary>
    ''' Stops both timers first, so no tick touches the cleared rows or the released array.
    ''' </summary>
    Private Sub SetScheduler_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        TimerUpdateEvents.Enabled = False
        TimerUpdate.Enabled = False
        lwScheduler.Items.Clear()
        Schedulers = Nothing
    End Sub

    ''' <summary>
    ''' Escape closes without running btnOk_Click, so nothing is assigned back to the command.
    ''' </summary>
    Private Sub SetScheduler_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' One-shot: it turns itself off, then saves the controls into the selected entry and refreshes
    ''' that row.
    ''' </summary>
    Private Sub TimerUpdate_Tick(sender As Object, e As EventArgs) Handles TimerUpdate.Tick
        TimerUpdate.Enabled = False
        SaveGUIEntries()
        lwScheduler.SelectedItems(0).SubItems(1).Text = SetNextStart(Schedulers(lwScheduler.SelectedItems(0).Index))
    End Sub

    ''' <summary>
    ''' A right click on this or any of the other pickers below sets it to the current time.
    ''' </summary>
    Private Sub dtpStartDay_MouseClick(sender As Object, e As MouseEventArgs) Handles dtpStartDay.MouseDown
        If e.Button = MouseButtons.Right Then dtpStartDay.Value = Now
    End Sub

    Private Sub dtpAtTime_MouseClick(sender As Object, e As MouseEventArgs) Handles dtpAtTime.MouseDown
        If e.Button = MouseButtons.Right Then dtpAtTime.Value = Now
    End Sub

    Private Sub dtpFromTime_MouseClick(sender As Object, e As MouseEventArgs) Handles dtpFromTime.MouseDown
        If e.Button = MouseButtons.Right Then dtpFromTime.Value = Now
    End Sub

    Private Sub dtpToTime_MouseClick(sender As Object, e As MouseEventArgs) Handles dtpToTime.MouseDown
        If e.Button = MouseButtons.Right Then dtpToTime.Value = Now
    End Sub

    Private Sub dtpEndDate_MouseClick(sender As Object, e As MouseEventArgs) Handles dtpEndDate.MouseDown
        If e.Button = MouseButtons.Right Then dtpEndDate.Value = Now
    End Sub

    Private Sub dtpEndTime_MouseClick(sender As Object, e As MouseEventArgs) Handles dtpEndTime.MouseDown
        If e.Button = MouseButtons.Right Then dtpEndTime.Value = Now
    End Sub

    ''' <summary>
    ''' Refits the second column once the user finishes resizing.
    ''' </summary>
    Private Sub SetScheduler_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        lwScheduler.Columns(1).Width = lwScheduler.ClientRectangle.Width - lwScheduler.Columns(0).Width
    End Sub

    ''' <summary>
    ''' Refreshes every row's text. SetNextStart also moves the repeat state forward as time passes,
    ''' so this keeps the list current. Text is only reassigned when it differs.
    ''' </summary>
    Private Sub TimerUpdateEvents_Tick(sender As Object, e As EventArgs) Handles TimerUpdateEvents.Tick
        'User changes may have changed events which have a repeat-timer. prevent recalculation during update
        If Schedulers Is Nothing Then Exit Sub
        If Schedulers.Count = 0 Then Exit Sub
        If IsUpdating = True Then Exit Sub
        With Schedulers
            For i As Integer = 0 To .Count - 1
                Dim txt As String = SetNextStart(Schedulers(i))
                ' Row i shows entry i, since rows and entries are kept in the same order.
                If lwScheduler.Items(i).SubItems(1).Text <> txt Then lwScheduler.Items(i).SubItems(1).Text = txt
            Next
        End With
    End Sub

    ''' <summary>
    ''' Only editing, navigation and digit keys reach the value boxes: Back, Escape, Tab, Return,
    ''' Insert through D9 (Insert, Delete, Help and 0-9), PageUp through Down (paging, End, Home,
    ''' arrows) and the numeric pad digits. Any other key beeps and is swallowed.
    ''' </summary>
    Private Sub cbEveryWhat_KeyDown(sender As Object, e As KeyEventArgs) Handles cbEveryValue.KeyDown, cbForValue.KeyDown, cbRepeatValue.KeyDown
        Select Case e.KeyCode
            Case Keys.Back, Keys.Escape, Keys.Insert To Keys.D9, Keys.Tab, Keys.Return, Keys.PageUp To Keys.Down, Keys.NumPad0 To Keys.NumPad9
            Case Else
                My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Hand)
                e.Handled = True
                e.SuppressKeyPress = True
        End Select
    End Sub

End Class
