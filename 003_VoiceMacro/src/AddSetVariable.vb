''' <summary>
''' Window that adds a new "set variable" action to AddMacro.CurrentCommand or edits the one
''' selected in AddMacro.dgSubComds. The caller sets AddNew before the form is shown. On Shown, the
''' add path refills the name suggestions, and both paths rebuild the placeholder menu and check the
''' current name against it. Save rejects blank names and names taken by read-only internal
''' variables. It then appends a new action or overwrites the selected one, calls AddMacro.UpdateMe
''' and closes. The placeholder menu serves both input boxes, and whichever box has focus receives
''' the inserted placeholder.
''' </summary>
Public Class AddSetVariable
    ''' <summary>
    ''' Chooses the window title, whether the suggestion list is rebuilt on Shown, and whether Save
    ''' grows the action array or overwrites the selected row.
    ''' </summary>
    Public AddNew As Boolean

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim err As Short

        ' CheckVariableNames returns 2 for a read-only internal name, 1 for a writeable internal
        ' name and 0 otherwise, and it updates lblError as a side effect.
        err = CheckVariableNames(ctmPlaceHolders.Items)
        ' Only a read-only clash blocks saving; a writeable internal variable (result 1) may be
        ' set by the action.
        If err > 1 Then
            cbName.Focus()
            Exit Sub
        ElseIf cbName.Text.Trim = "" Then
            cbName.Focus()
            Exit Sub
        End If

        If AddNew Then
            ' With no array yet, a one-element array is created (upper bound 0), so the new action
            ' lands at index 0.
            If AddMacro.CurrentCommand.MacroActions Is Nothing Then
                AddMacro.CurrentCommand.MacroActions = New Main.MacroAction(0) {}
            Else
                ' The current Length is used as the new upper bound, which grows the array by
                ' exactly one: 3 elements (0..2) become 4 (0..3), and the new slot is index 3 =
                ' Length - 1.
                ReDim Preserve AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length)
            End If

            ' Index Length - 1 is the slot just created, so this and the next two lines fill the
            ' appended action.
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).SetVariable.Name = cbName.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).SetVariable.Value = txtValue.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.CurrentCommand.MacroActions.Length - 1).MacroType = Main.eActionType.SetVariable

            ' AddMacro refreshes its view of the command; the first argument is True on this
            ' append path and False on the edit path below.
            AddMacro.UpdateMe(True, False)
        Else
            ' The edit path depends on a row being selected and on grid row indexes lining up
            ' one-to-one with MacroActions indexes; only the first selected row is edited.
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).SetVariable.Name = cbName.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).SetVariable.Value = txtValue.Text
            AddMacro.CurrentCommand.MacroActions(AddMacro.dgSubComds.SelectedRows(0).Index).MacroType = Main.eActionType.SetVariable

            AddMacro.UpdateMe(False, False)
        End If

        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' On edit, the combo keeps whatever items and text it has when the form appears. Only the add
    ''' path clears it and loads the suggestions.
    ''' </summary>
    Private Sub AddSetVariable_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        If AddNew Then
            Me.Text = "Add Set variable action"
            RefreshVariables()
        Else
            Me.Text = "Edit Set variable action"
        End If

        txtValue.ContextMenu = Nothing
        ' The menu is cleared before filling so that repeated showings do not pile up duplicate
        ' entries.
        ctmPlaceHolders.Items.Clear()
        Call FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
        ' The result is ignored; the call only shows or hides lblError for the name the combo
        ' already holds.
        Call CheckVariableNames(ctmPlaceHolders.Items)

    End Sub

    ''' <summary>
    ''' Builds the name suggestions in order: first the built-in names, then global or saved names
    ''' (suffix _g or _s) from every command of every profile, then every non-empty name used by the
    ''' command being edited. The names come from SetVariable actions and from ShowUI result
    ''' variables. Before each add, FindStringExact is checked, so each name appears once. That
    ''' lookup ignores case, so after "Score_g" is added, a later "score_g" is skipped.
    ''' </summary>
    Public Sub RefreshVariables()
        Dim profilecounter As Integer
        Dim macrocounter As Integer
        Dim actioncounter As Integer

        Me.cbName.Items.Clear()
        Me.cbName.Text = ""

        Me.cbName.Items.Add("RepeatCounter")
        Me.cbName.Items.Add("LoopCounter")
        Me.cbName.Items.Add("LoopIndex")
        Me.cbName.Items.Add("Clipboard")
        Me.cbName.Items.Add("IgnoreExceptions")
        Me.cbName.Items.Add("SetWinExeName")
        Me.cbName.Items.Add("DisabledGroups")

        'get variables from other macros and profiles
        If ProfilesMacros.CurrentProfiles IsNot Nothing Then
            ' Each level is null-checked, so profiles without commands and commands without
            ' actions are skipped instead of throwing.
            For profilecounter = 0 To ProfilesMacros.CurrentProfiles.Length - 1
                If ProfilesMacros.CurrentProfiles(profilecounter).Commands IsNot Nothing Then
                    For macrocounter = 0 To ProfilesMacros.CurrentProfiles(profilecounter).Commands.Length - 1
                        If ProfilesMacros.CurrentProfiles(profilecounter).Commands(macrocounter).MacroActions IsNot Nothing Then

                            For actioncounter = 0 To ProfilesMacros.CurrentProfiles(profilecounter).Commands(macrocounter).MacroActions.Length - 1
                                Select Case ProfilesMacros.CurrentProfiles(profilecounter).Commands(macrocounter).MacroActions(actioncounter).MacroType
                                    Case Main.eActionType.SetVariable
                                        ' Other commands contribute only names ending in _g or _s,
                                        ' which the name tooltip describes as global and saved.
                                        If ProfilesMacros.CurrentProfiles(profilecounter).Commands(macrocounter).MacroActions(actioncounter).SetVariable.Name.EndsWith("_g") Or ProfilesMacros.CurrentProfiles(profilecounter).Commands(macrocounter).MacroActions(actioncounter).SetVariable.Name.EndsWith("_s") Then
                                            If Me.cbName.FindStringExact(ProfilesMacros.CurrentProfiles(profilecounter).Commands(macrocounter).MacroActions(actioncounter).SetVariable.Name) = -1 Then
                                                If ProfilesMacros.CurrentProfiles(profilecounter).Commands(macrocounter).MacroActions(actioncounter).SetVariable.Name <> "" Then
                                                    Me.cbName.Items.Add(ProfilesMacros.CurrentProfiles(profilecounter).Commands(macrocounter).MacroActions(actioncounter).SetVariable.Name)
                                                End If
                                            End If
                                        End If
                                    Case Main.eActionType.ShowUI
                                        If ProfilesMacros.CurrentProfiles(profilecounter).Commands(macrocounter).MacroActions(actioncounter).ShowUI.UIElements IsNot Nothing Then
                                            ' UIElements is a collection read through Count, so an
                                            ' empty collection simply runs no iterations.
                                            For i = 0 To ProfilesMacros.CurrentProfiles(profilecounter).Commands(macrocounter).MacroActions(actioncounter).ShowUI.UIElements.Count - 1
                                                ' Dialog elements that store no result variable are
                                                ' skipped.
                                                If ProfilesMacros.CurrentProfiles(profilecounter).Commands(macrocounter).MacroActions(actioncounter).ShowUI.UIElements(i).ResultVariable <> "" Then
                                                    If ProfilesMacros.CurrentProfiles(profilecounter).Commands(macrocounter).MacroActions(actioncounter).ShowUI.UIElements(i).ResultVariable.EndsWith("_g") Or ProfilesMacros.CurrentProfiles(profilecounter).Commands(macrocounter).MacroActions(actioncounter).ShowUI.UIElements(i).ResultVariable.EndsWith("_s") Then
                                                        If Me.cbName.FindStringExact(ProfilesMacros.CurrentProfiles(profilecounter).Commands(macrocounter).MacroActions(actioncounter).ShowUI.UIElements(i).ResultVariable) = -1 Then
                                                            If ProfilesMacros.CurrentProfiles(profilecounter).Commands(macrocounter).MacroActions(actioncounter).ShowUI.UIElements(i).ResultVariable <> "" Then
                                                                Me.cbName.Items.Add(ProfilesMacros.CurrentProfiles(profilecounter).Commands(macrocounter).MacroActions(actioncounter).ShowUI.UIElements(i).ResultVariable)
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next
                                        End If
                                End Select
                            Next
                        End If
                    Next
                End If
            Next
        End If

        'get variables from sub macros of current macro
        If AddMacro.CurrentCommand.MacroActions Is Nothing Then Exit Sub
        ' A command with no actions has nothing more to add, so the list ends with the
        ' profile-wide names.
        If AddMacro.CurrentCommand.MacroActions.Length = 0 Then Exit Sub

        For actioncounter = 0 To AddMacro.CurrentCommand.MacroActions.Length - 1
            Select Case AddMacro.CurrentCommand.MacroActions(actioncounter).MacroType
                ' Unlike the profile scan, no suffix filter applies here, so local names of the
                ' macro being edited are offered too.
                Case Main.eActionType.SetVariable
                    If Me.cbName.FindStringExact(AddMacro.CurrentCommand.MacroActions(actioncounter).SetVariable.Name) = -1 Then
                        If AddMacro.CurrentCommand.MacroActions(actioncounter).SetVariable.Name <> "" Then
                            Me.cbName.Items.Add(AddMacro.CurrentCommand.MacroActions(actioncounter).SetVariable.Name)
                        End If
                    End If
                Case Main.eActionType.ShowUI
                    If AddMacro.CurrentCommand.MacroActions(actioncounter).ShowUI.UIElements IsNot Nothing Then
                        For i = 0 To AddMacro.CurrentCommand.MacroActions(actioncounter).ShowUI.UIElements.Count - 1
                            If Me.cbName.FindStringExact(AddMacro.CurrentCommand.MacroActions(actioncounter).ShowUI.UIElements(i).ResultVariable) = -1 Then
                                If AddMacro.CurrentCommand.MacroActions(actioncounter).ShowUI.UIElements(i).ResultVariable <> "" Then
                                    Me.cbName.Items.Add(AddMacro.CurrentCommand.MacroActions(actioncounter).ShowUI.UIElements(i).ResultVariable)
                                End If
                            End If
                        Next
                    End If
            End Select
        Next
    End Sub

    Private Sub txtValue_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtValue.MouseDown
        ' The placeholder handlers pick their target by focus, so pressing a mouse button on the
        ' value box makes it the insertion target before the context menu opens.
        txtValue.Focus()
    End Sub

    Private Sub ctmPlaceHolders_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ctmPlaceHolders.ItemClicked
        ' If neither box has focus, the click is ignored; the item's Tag and Text go to the shared
        ' helpers.
        If txtValue.Focused Then
            HandleTextBoxCTM(txtValue, e.ClickedItem.Tag, e.ClickedItem.Text)
        ElseIf cbName.Focused Then
            HandleComboBoxCTM(cbName, e.ClickedItem.Tag, e.ClickedItem.Text)
        End If
    End Sub

    Private Sub ctmPlaceHolders_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctmPlaceHolders.Opening
        ' The menu is rebuilt on every opening so its entries are fresh; clearing first prevents
        ' duplicates.
        ctmPlaceHolders.Items.Clear()
        Call FillToolStrip(ctmPlaceHolders, AddressOf PlaceHoldersSubMenu_clicked, False)
    End Sub

    ''' <summary>
    ''' Handler for the submenu items wired up by FillToolStrip; sender is typed Object, so .Tag and
    ''' .Text are resolved by late binding.
    ''' </summary>
    Private Sub PlaceHoldersSubMenu_clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        If txtValue.Focused Then
            HandleTextBoxCTM(txtValue, sender.Tag, sender.Text)
        ElseIf cbName.Focused Then
            HandleComboBoxCTM(cbName, sender.Tag, sender.Text)
        End If
    End Sub

    Private Sub txtValue_KeyDown(sender As Object, e As KeyEventArgs) Handles txtValue.KeyDown
        ' In VB the comparison is evaluated before And, so this reads as Control held and the key
        ' is A. Suppressing the key press stops the character from being typed into the box.
        If e.Control And e.KeyCode = Keys.A Then
            txtValue.SelectAll()
            e.SuppressKeyPress = True
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Searches the placeholder menu tree depth-first and compares each leaf item tagged "Internal"
    ''' or "InternalEditable" with the typed name. All braces are removed before the comparison, so
    ''' an item "{X}" matches the name "X". The first match sets the label and returns 2 or 1. If
    ''' nothing matches anywhere, the label is hidden and 0 is returned.
    ''' </summary>
    Private Function CheckVariableNames(ByRef DropDownItems As ToolStripItemCollection) As Int16
        For Each itm As Object In DropDownItems
            Dim menuItem As ToolStripMenuItem = TryCast(itm, ToolStripMenuItem)
            If menuItem IsNot Nothing Then
                With menuItem
                    If .HasDropDownItems = True Then
                        ' A non-zero result from a submenu stops the search; the search is then
                        ' run again to return that same value.
                        If CheckVariableNames(.DropDownItems) > 0 Then
                            Return CheckVariableNames(.DropDownItems)
                        End If
                    Else
                        If .Tag = "Internal" And .Text <> "" Then
                            If .Text.Replace("{", "").Replace("}", "") = cbName.Text Then
                                lblError.Text = "Error: variable name already used by internal variable!"
                                lblError.ForeColor = Color.Crimson
                                lblError.Visible = True
                                Return 2
                            End If
                        ' Writeable internal names are shown as information in green, with a paler
                        ' green in dark mode for contrast.
                        ElseIf .Tag = "InternalEditable" And .Text <> "" Then
                            If .Text.Replace("{", "").Replace("}", "") = cbName.Text Then
                                lblError.Text = "Internal read- / writeable variable"
                                If Main._AppConfig.DarkMode Then
                                    lblError.ForeColor = Color.PaleGreen
                                Else
                                    lblError.ForeColor = Color.Green
                                End If
                                lblError.Visible = True
                                Return 1
                            End If
                        End If
                    End If
                End With
            End If
        Next

        ' Reached only when no leaf matched, which also clears a message left by an earlier check.
        lblError.Visible = False
        Return 0
    End Function

    Private Sub cbName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbName.TextChanged
        ' When the text is emptied, no check runs, so any previous message stays on screen.
        If cbName.Text <> "" Then
            CheckVariableNames(ctmPlaceHolders.Items)
        End If
    End Sub

    Private Sub RichTextBox1_KeyUp(sender As Object, e As KeyEventArgs) Handles rtbDescription.KeyUp
        ' Copies the selected help text to the clipboard when the Ctrl+C key is released.
        If e.Control And e.KeyCode = Keys.C Then
            If rtbDescription.SelectedText <> "" Then Clipboard.SetText(rtbDescription.SelectedText)
        End If
    End Sub

    Private Sub cbName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbName.KeyDown
        ' Enter in the name box runs the same validation and save as the Save button; suppressing
        ' the key press keeps the combo from handling Enter itself.
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            e.Handled = True
            btnSave_Click(Me, Nothing)
        End If
    End Sub

    Private Sub AddSetVariable_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Builds the help panel as RTF markup. Literal braces are escaped as \{ and \}, because
        ' bare braces open and close RTF groups. A literal backslash is written as \\, as in the
        ' file example.
        Dim HelpText As New Text.StringBuilder

        ' Opens the RTF document; the final Append closes this group, so the two must stay paired.
        HelpText.Append("{\rtf1\ansi")

        HelpText.Append("\b Math:" & vbTab & vbTab & vbTab & vbTab & "Functions:\b0 \line ")
        HelpText.Append("+ -" & vbTab & "add / subtract" & vbTab & vbTab & "SQRT, SIN, SINH, COS, COSH \line ")
        HelpText.Append("* /" & vbTab & "multiply / divide" & vbTab & vbTab & "TAN, TANH, LOG, LOG10 \line ")
        HelpText.Append("MOD" & vbTab & "modulus" & vbTab & vbTab & vbTab & "EXP, ROUND0-3, RANDOM x-x \line ")

        HelpText.Append("\line")
        HelpText.Append("\b String related:\b0 \line ")
        HelpText.Append("SUBSTR[startindex, variable(, length)]" & vbTab & "        get a section of a string \line ")
        HelpText.Append("STRLEN[variable]" & vbTab & vbTab & vbTab & "        get length of a string \line ")
        HelpText.Append("FIND[variable, ""StringToFind""(, startindex)]  get index of a value in string \line ")
        HelpText.Append("REPLACE[variable, oldstring, newstring]        replace a string \line ")

        HelpText.Append("\line")
        HelpText.Append("\b Conversion / Misc: \b0 \line ")
        HelpText.Append("GETARRAY[variable, delimiter]" & vbTab & "        get an array from a string \line ")
        HelpText.Append("TOUPPER[variable] / TOLOWER[variable]      get UPPER/lowercase \line ")
        HelpText.Append("PROPERCASE[variable]" & vbTab & vbTab & "        get Proper Case \line ")
        HelpText.Append("TRIM[variable] / LTRIM() / RTRIM()" & vbTab & "        remove whitespaces \line ")
        HelpText.Append("DECTOHEX[variable]" & vbTab & "   convert decimal to hexadecimal \line ")
        HelpText.Append("HEXTODEC[variable]" & vbTab & "   convert hexadecimal to decimal \line ")
        HelpText.Append("GETNUM[variable(, n)(, default)] get number from variable (or n'th number) \line ")
        HelpText.Append("                                                     optional default is returned if none found \line")

        HelpText.Append("\b Examples: \b0 \line ")
        HelpText.Append("This is a test variable with \{Time\} \line ")
        ' A doubled quote inside a VB string literal produces one quote character, so the help
        ' shows the example wrapped in quotes.
        HelpText.Append("""This is a test variable containing \{Time\}"" \line ")
        HelpText.Append("\{existingvar_g\} + (\{LoopCounter\} * 10) \line ")
        HelpText.Append("ROUND2 \{double\} + RANDOM 0-10 \line ")
        HelpText.Append("SUBSTR[\{myStartIndex\}, myvar, \{myLength\}] \line ")
        HelpText.Append("\line ")
        HelpText.Append("- To delete a variable, leave field blank \line ")
        HelpText.Append("- Use 2 quotes ("""") if you want to create a blank string variable \line ")
        HelpText.Append("- Use \{file://c:\\test.txt\} to load the content of a file \line ")
        HelpText.Append("- Use \{http(s)://www.test.com\} to load the content of a website/API")

        HelpText.Append("}")

        ' Assigning Rtf parses the markup; an unbalanced brace or bad escape in the text above
        ' would break this assignment.
        rtbDescription.Rtf = HelpText.ToString

    End Sub
End Class
