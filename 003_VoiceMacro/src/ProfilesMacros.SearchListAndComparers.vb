' Builds the search box's dropdown items and autocomplete list from the current profile's group
' names, command phrases, descriptions and macro action fields. It also fills and handles the
' "change group" submenu for the selected macro rows, and defines case-insensitive comparers that
' sort groups and commands by name, ascending or reversed. populateSearch disables the left panel
' and sets a wait cursor while it walks the profile, and most strings pass through
' cbSearch_AddItem, which drops empty and duplicate values. The group submenu is rebuilt each time
' it opens, and all of its items share one click handler. That handler writes the chosen group
' into each selected row's command through the row Tag and then calls UpdateMacros.
Imports System.Drawing.Drawing2D
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
Imports Microsoft.Win32.TaskScheduler
Imports System.ComponentModel
Imports System.Drawing.Design
Imports vm = vmAPI.vmAPI

Partial Public Class ProfilesMacros
    Inherits System.Windows.Forms.Form

    Public Delegate Sub StartUpdateMethod()

#Region "search populate"
    ''' <summary>
    ''' Rebuilds cbSearch from scratch for CurrentProfiles(CurrentProfileIndex): group names first,
    ''' then each command's recognition phrases, description and the searchable text of its macro
    ''' actions.
    ''' </summary>
    Public Sub populateSearch()
        ' The loop below calls Application.DoEvents, so UI events can run mid-index; this flag
        ' stops such an event from starting a second, overlapping rebuild.
        If ispopulatingsearch Then Exit Sub
        If CurrentProfiles Is Nothing Then Exit Sub
        ' With no profiles or no commands the method returns before clearing anything, so the
        ' previous items and text stay as they were.
        If CurrentProfiles.Count = 0 Then Exit Sub
        If CurrentProfiles(CurrentProfileIndex).Commands Is Nothing Then Exit Sub
        If CurrentProfiles(CurrentProfileIndex).Commands.Count = 0 Then Exit Sub

        ispopulatingsearch = True

        cbSearch.Items.Clear()
        cbSearch.AutoCompleteCustomSource.Clear()
        ' Placeholder shown during indexing; it is replaced by "" or "Search..." once the work
        ' ends.
        cbSearch.Text = "Indexing... please wait."
        SplitContainer1.Panel1.Enabled = False
        ' Lets the placeholder text and the disabled panel paint before the long loop blocks the
        ' UI thread.
        Application.DoEvents()
        UseWaitCursor = True
        cbSearch.SuspendLayout()
        SuspendControl(cbSearch)
        Try
            If CurrentProfiles(CurrentProfileIndex).Groups IsNot Nothing Then
                If CurrentProfiles(CurrentProfileIndex).Groups.Count > 0 Then
                    ' Groups with an empty name are skipped, so unnamed array slots never reach
                    ' the list.
                    For i As Integer = 0 To CurrentProfiles(CurrentProfileIndex).Groups.Length - 1
                        If CurrentProfiles(CurrentProfileIndex).Groups(i).Name <> "" Then
                            cbSearch_AddItem(CurrentProfiles(CurrentProfileIndex).Groups(i).Name)
                        End If
                    Next
                End If
            End If
            For Each Item As Main.Commands In CurrentProfiles(CurrentProfileIndex).Commands
                Dim Dropdown As String
                If Item.RecocnitionText <> "" Then
                    ' A command can hold several phrases separated by ';'. For example, "open
                    ' mail;check mail" becomes two entries, and an empty piece from ";;" is
                    ' dropped by cbSearch_AddItem.
                    If Item.RecocnitionText.Contains(";") Then
                        Dim RecocnitionText() As String = Item.RecocnitionText.Split(";"c)
                        For i As Integer = 0 To RecocnitionText.Length - 1
                            cbSearch_AddItem(RecocnitionText(i))
                        Next
                    Else
                        If Item.RecocnitionText <> "" Then
                            cbSearch_AddItem(Item.RecocnitionText)
                        End If
                    End If
                End If
                If Item.Description <> "" Then
                    ' The description goes straight into Items, not through cbSearch_AddItem, so
                    ' it is not compared with existing items. Its words, split on whitespace, go
                    ' only to the autocomplete source.
                    cbSearch.Items.Add(Item.Description)
                    Dim Words As String() = Item.Description.Split()
                    ' Every word goes to autocomplete, so a one-word description reaches it whole.
                    If Words.Length > 0 Then
                        cbSearch.AutoCompleteCustomSource.AddRange(Words)
                    End If
                End If
                ' A command without actions still contributed its phrases and description above;
                ' only the action scan is skipped.
                If Item.MacroActions Is Nothing Then Continue For
                If Item.MacroActions.Length = 0 Then Continue For
                Dropdown = ""
                For i As Integer = 0 To Item.MacroActions.Length - 1
                    ' The action type's display name is added for every action, so searching by
                    ' the kind of action finds it.
                    cbSearch_AddItem(Main.GetActionFromID(Item.MacroActions(i).MacroType))
                    ' Reset per action so a value from the previous action is not added again
                    ' under this one.
                    Dropdown = ""
                    ' Single-field action types put their text in Dropdown, which is added after
                    ' the Select. Multi-field types add each non-empty field directly and leave
                    ' Dropdown empty, which cbSearch_AddItem ignores. Types not listed contribute
                    ' only their action name.
                    Select Case Item.MacroActions(i).MacroType
                        Case MacroTypes.SetActiveWindow
                            Dropdown = Item.MacroActions(i).FindWindowAndActivate
                        Case MacroTypes.WaitForWindow
                            Dropdown = Item.MacroActions(i).WaitForWindow.WindowName
                        Case MacroTypes.TerminateApplication
                            Dropdown = Item.MacroActions(i).KillProcess.ProcessName
                        Case MacroTypes.ChangeTargetWindow
                            Dropdown = Item.MacroActions(i).ChangeTargetWindow.TargetWindow
                        Case MacroTypes.ChangeWindowTitle
                            Dropdown = Item.MacroActions(i).ChangeWindowTitle.Title
                        Case MacroTypes.ResizeMoveWindow
                            Dropdown = Item.MacroActions(i).ResizeMoveWindow.WindowTitle
                        Case MacroTypes.ChangeDisplayStyle
                            Dropdown = Item.MacroActions(i).ChangeDisplayStyle.WindowTitle
                        Case MacroTypes.WriteToLogFile
                            Dropdown = Item.MacroActions(i).WriteToLog.Text
                        Case MacroTypes.Open
                            Dropdown = ""
                            If Item.MacroActions(i).OpenFileAction.FileName <> "" Then
                                cbSearch_AddItem(Item.MacroActions(i).OpenFileAction.FileName)
                            End If
                            If Item.MacroActions(i).OpenFileAction.Arguments <> "" Then
                                cbSearch_AddItem(Item.MacroActions(i).OpenFileAction.Arguments)
                            End If
                        Case MacroTypes.PlaySound
                            Dropdown = Item.MacroActions(i).PlaySound.AudioFile
                        Case MacroTypes.SpeakText
                            Dropdown = Item.MacroActions(i).SpeakText.Text
                        Case MacroTypes.InsertText
                            Dropdown = Item.MacroActions(i).InsertText.Text
                        Case MacroTypes.ShowDialog
                            Dropdown = ""
                            If Item.MacroActions(i).ShowDialog.Title <> "" Then
                                cbSearch_AddItem(Item.MacroActions(i).ShowDialog.Title)
                            End If
                            If Item.MacroActions(i).ShowDialog.Text <> "" Then
                                cbSearch_AddItem(Item.MacroActions(i).ShowDialog.Text)
                            End If
                            If Item.MacroActions(i).ShowDialog.Button1 <> "" Then
                                cbSearch_AddItem(Item.MacroActions(i).ShowDialog.Button1)
                            End If
                            If Item.MacroActions(i).ShowDialog.Button2 <> "" Then
                                cbSearch_AddItem(Item.MacroActions(i).ShowDialog.Button2)
                            End If
                            If Item.MacroActions(i).ShowDialog.Button3 <> "" Then
                                cbSearch_AddItem(Item.MacroActions(i).ShowDialog.Button3)
                            End If
                        Case MacroTypes.ShowOSD
                            Dropdown = ""
                            If Item.MacroActions(i).ShowOSD.OSDName <> "" Then
                                cbSearch_AddItem(Item.MacroActions(i).ShowOSD.OSDName)
                            End If
                            If Item.MacroActions(i).ShowOSD.OSDTextElements IsNot Nothing AndAlso Item.MacroActions(i).ShowOSD.OSDTextElements.Count > 0 Then
                                For Each OSDElement As Main.OSDTextElement In Item.MacroActions(i).ShowOSD.OSDTextElements
                                    If OSDElement.Text <> "" Then
                                        cbSearch_AddItem(OSDElement.Text)
                                    End If
                                Next
                            End If
                        Case MacroTypes.HideOSD
                            ' For this type the searchable text is HideOSD itself, a string, not a
                            ' sub-object field.
                            Dropdown = Item.MacroActions(i).HideOSD
                        Case MacroTypes.CommentAction
                            Dropdown = ""
                            If Item.MacroActions(i).Comment <> "" Then
                                cbSearch_AddItem(Item.MacroActions(i).Comment)
                                ' The whole comment was added on the line above, so its separate
                                ' words are added only when there are two or more; a one-word
                                ' comment would only repeat itself.
                                Dim Words As String() = Item.MacroActions(i).Comment.Split()
                                If Words.Length > 1 Then
                                    For Each Word As String In Words
                                        cbSearch_AddItem(Word)
                                    Next
                                End If
                            End If
                        Case MacroTypes.SendVirtualKeys
                            Dropdown = Item.MacroActions(i).SendVirtualKeys.KeyCodes
                        Case MacroTypes.ShowUI
                            Dropdown = ""
                            If Item.MacroActions(i).ShowUI.UIText <> "" Then
                                cbSearch_AddItem(Item.MacroActions(i).ShowUI.UIText)
                            End If
                            If Item.MacroActions(i).ShowUI.VarUIText <> "" Then
                                cbSearch_AddItem(Item.MacroActions(i).ShowUI.VarUIText)
                            End If
                            ' Each UI element can add up to six strings: shown text, variable
                            ' text, result variable, name, variable value and value.
                            If Item.MacroActions(i).ShowUI.UIElements IsNot Nothing AndAlso Item.MacroActions(i).ShowUI.UIElements.Count > 0 Then
                                For Each UIElement As Main.UIElement In Item.MacroActions(i).ShowUI.UIElements
                                    If UIElement.Text <> "" Then
                                        cbSearch_AddItem(UIElement.Text)
                                    End If
                                    If UIElement.VarText <> "" Then
                                        cbSearch_AddItem(UIElement.VarText)
                                    End If
                                    If UIElement.ResultVariable <> "" Then
                                        cbSearch_AddItem(UIElement.ResultVariable)
                                    End If
                                    If UIElement.Name <> "" Then
                                        cbSearch_AddItem(UIElement.Name)
                                    End If
                                    If UIElement.VarValue <> "" Then
                                        cbSearch_AddItem(UIElement.VarValue)
                                    End If
                                    If UIElement.Value <> "" Then
                                        cbSearch_AddItem(UIElement.Value)
                                    End If
                                Next
                            End If
                        Case MacroTypes.GOTOAndLabel
                            Dropdown = Item.MacroActions(i).Label
                        Case MacroTypes.GotoAction
                            Dropdown = Item.MacroActions(i).GotoLabel
                        Case MacroTypes.IfElseIf
                            Dropdown = Item.MacroActions(i).IfElseIf.Condition
                        Case MacroTypes.SendToPlugin
                            Dropdown = ""
                            If Item.MacroActions(i).SendToPlugin.PluginName <> "" Then
                                cbSearch_AddItem(Item.MacroActions(i).SendToPlugin.PluginName)
                            End If
                            If Item.MacroActions(i).SendToPlugin.Param1 <> "" Then
                                cbSearch_AddItem(Item.MacroActions(i).SendToPlugin.Param1)
                            End If
                            If Item.MacroActions(i).SendToPlugin.Param2 <> "" Then
                                cbSearch_AddItem(Item.MacroActions(i).SendToPlugin.Param2)
                            End If
                            If Item.MacroActions(i).SendToPlugin.Param3 <> "" Then
                                cbSearch_AddItem(Item.MacroActions(i).SendToPlugin.Param3)
                            End If
                        Case MacroTypes.SetVariable
                            Dropdown = ""
                            If Item.MacroActions(i).SetVariable.Name <> "" Then
                                cbSearch_AddItem(Item.MacroActions(i).SetVariable.Name)
                            End If
                            If Item.MacroActions(i).SetVariable.Value <> "" Then
                                cbSearch_AddItem(Item.MacroActions(i).SetVariable.Value)
                            End If
                    End Select
                    ' Adds the value collected by the Select, or nothing when it stayed empty.
                    cbSearch_AddItem(Dropdown)
                    ' i counts actions within the current command, so this fires on each command's
                    ' first action and every hundredth after it. A command with 250 actions pumps
                    ' messages at i = 0, 100 and 200.
                    If i Mod 100 = 0 Then Application.DoEvents()
                Next
            Next
        Catch ex As Exception
            MsgBox("Error indexing search!" & vbNewLine & ex.Message, MsgBoxStyle.Information, "VoiceMacro - Error!")
        End Try
        cbSearch.ResumeLayout()
        ResumeControl(cbSearch)
        UseWaitCursor = False
        SplitContainer1.Panel1.Enabled = True
        ' If the user is already typing in the box, it is left empty; otherwise the "Search..."
        ' hint is shown.
        If cbSearch.Focused Then
            cbSearch.Text = ""
        Else
            cbSearch.Text = "Search..."
        End If

        ispopulatingsearch = False
    End Sub

    ''' <summary>
    ''' Single entry point for most search strings. It ignores empty strings and anything already in
    ''' Items, so autocomplete gets a value only when Items does. Contains uses string equality, so
    ''' "Mail" and "mail" are both kept.
    ''' </summary>
    Private Sub cbSearch_AddItem(item As String)
        If item = "" Then Exit Sub
        If cbSearch.Items.Contains(item) Then Exit Sub
        cbSearch.Items.Add(item)
        cbSearch.AutoCompleteCustomSource.Add(item)
    End Sub

#End Region

    ''' <summary>
    ''' Rebuilt on every opening so it reflects the profile's current groups. Clear discards the old
    ''' items together with their handlers, so handlers are attached only to the fresh items.
    ''' </summary>
    Private Sub tsmChangeGroup_DropDownOpening(sender As Object, e As EventArgs) Handles tsmChangeGroup.DropDownOpening
        tsmChangeGroup.DropDownItems.Clear()

        If CurrentProfiles(CurrentProfileIndex).Groups IsNot Nothing Then
            ' "[no group]" is offered only when the profile has a group array; "<new group>" is
            ' always offered.
            tsmChangeGroup.DropDownItems.Add("[no group]")
            ' Index 0 is the "[no group]" item that was just added to the emptied list.
            AddHandler tsmChangeGroup.DropDownItems(0).Click, AddressOf ChangeGroupSubMenuItem_Click
        End If
        tsmChangeGroup.DropDownItems.Add("<new group>")
        AddHandler tsmChangeGroup.DropDownItems(tsmChangeGroup.DropDownItems.Count - 1).Click, AddressOf ChangeGroupSubMenuItem_Click

        If CurrentProfiles(CurrentProfileIndex).Groups Is Nothing Then Exit Sub

        For i As Integer = 0 To CurrentProfiles(CurrentProfileIndex).Groups.Length - 1
            Dim x As New ToolStripMenuItem(CurrentProfiles(CurrentProfileIndex).Groups(i).Name)
            ' Empty group names produce no menu entry.
            If x.Text = "" Then Continue For
            tsmChangeGroup.DropDownItems.Add(x)
            AddHandler x.Click, AddressOf ChangeGroupSubMenuItem_Click
        Next
    End Sub

    ''' <summary>
    ''' Works out which entry was clicked by comparing the menu item's text with the two fixed
    ''' labels; any other text is taken as an existing group name.
    ''' </summary>
    Private Sub ChangeGroupSubMenuItem_Click(sender As Object, e As EventArgs)
        If dgMacros.SelectedRows.Count = 0 Then Exit Sub
        Dim a As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        If dgMacros Is Nothing Then Exit Sub
        If dgMacros.Rows.Count = 0 Then Exit Sub
        If dgMacros.SelectedRows.Count = 0 Then Exit Sub
        If CurrentProfiles Is Nothing Then Exit Sub
        If CurrentProfiles(CurrentProfileIndex).Commands Is Nothing Then Exit Sub
        If CurrentProfiles(CurrentProfileIndex).Commands.Count = 0 Then Exit Sub
        Dim GroupName As String = ""
        ' InputBox returns an empty string on Cancel as well as on empty input, and either one
        ' aborts without changing anything.
        If a.Text = "<new group>" Then
            GroupName = InputBox("Enter new group name", "New group")
            If GroupName = "" Then Exit Sub
            ' When Groups is Nothing, this creates a one-slot array and the next line grows it
            ' again. The result is length 2 with the new name at index 1 and an unnamed slot at
            ' index 0, which the menu and search both skip.
            If CurrentProfiles(CurrentProfileIndex).Groups Is Nothing Then ReDim Preserve CurrentProfiles(CurrentProfileIndex).Groups(0)
            ' ReDim uses an upper bound, so a bound equal to the current Count adds exactly one
            ' slot at the end.
            ReDim Preserve CurrentProfiles(CurrentProfileIndex).Groups(CurrentProfiles(CurrentProfileIndex).Groups.Count)
            CurrentProfiles(CurrentProfileIndex).Groups(CurrentProfiles(CurrentProfileIndex).Groups.Count - 1).Name = GroupName
        End If
        For i As Integer = 0 To dgMacros.Rows.Count - 1
            If dgMacros.Rows(i).Selected Then
                ' Tag holds the row's index into Commands; -1 marks a row with no command behind
                ' it, and such rows are left alone.
                If dgMacros.Rows(i).Tag = -1 Then Continue For
                If a.Text = "[no group]" Then
                    CurrentProfiles(CurrentProfileIndex).Commands(dgMacros.Rows(i).Tag).Group = ""
                ElseIf a.Text = "<new group>" Then
                    CurrentProfiles(CurrentProfileIndex).Commands(dgMacros.Rows(i).Tag).Group = GroupName
                Else
                    CurrentProfiles(CurrentProfileIndex).Commands(dgMacros.Rows(i).Tag).Group = a.Text
                End If
            End If
        Next
        ' The grid is refreshed through UpdateMacros(False) once all selected commands have their
        ' new group.
        UpdateMacros(False)
        ' With one row selected, the current cell moves to the next row, if there is one. For
        ' example, index 3 of 10 rows makes row 4 current, so repeated use steps down the list.
        If dgMacros.SelectedRows.Count = 1 Then
            If dgMacros.Rows.Count - 1 > dgMacros.SelectedRows(0).Index Then
                dgMacros.CurrentCell = dgMacros.Item(0, dgMacros.SelectedRows(0).Index + 1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' IComparer over Main.Group objects that orders them by Name, ignoring case under the current
    ''' culture; a Nothing name sorts before any other.
    ''' </summary>
    Public Class GroupCompare
        Implements IComparer
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim tx As Main.Group = CType(x, Main.Group)
            Dim ty As Main.Group = CType(y, Main.Group)
            Return New CaseInsensitiveComparer().Compare(tx.Name, ty.Name)
        End Function
    End Class

    ''' <summary>
    ''' Same as GroupCompare with the arguments swapped, which gives descending order.
    ''' </summary>
    Public Class GroupCompareRev
        Implements IComparer
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim tx As Main.Group = CType(x, Main.Group)
            Dim ty As Main.Group = CType(y, Main.Group)
            Return New CaseInsensitiveComparer().Compare(ty.Name, tx.Name)
        End Function
    End Class

    ''' <summary>
    ''' Orders commands by their whole RecocnitionText string, so for multi-phrase commands the
    ''' first phrase effectively sets the order.
    ''' </summary>
    Public Class CommandCompare
        Implements IComparer
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim tx As Main.Commands = CType(x, Main.Commands)
            Dim ty As Main.Commands = CType(y, Main.Commands)
            Return New CaseInsensitiveComparer().Compare(tx.RecocnitionText, ty.RecocnitionText)
        End Function
    End Class

    ''' <summary>
    ''' Swaps the arguments of the CommandCompare logic to sort commands in descending order.
    ''' </summary>
    Public Class CommandCompareRev
        Implements IComparer
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim tx As Main.Commands = CType(x, Main.Commands)
            Dim ty As Main.Commands = CType(y, Main.Commands)
            Return New CaseInsensitiveComparer().Compare(ty.RecocnitionText, tx.RecocnitionText)
        End Function
    End Class

End Class
