''' <summary>
''' Lets the user point controller IDs stored in macros at the DirectInput game controllers that are
''' attached now, and then rewrites those IDs in profile commands. When the form is shown,
''' GetCurrentControllers enumerates and acquires the devices and builds the sorted list of
''' available IDs. RescanMacros then gathers the distinct controller IDs that macros use and adds
''' one RemapControl row for each. CreateFromToList turns the rows into fromto pairs, which btnTest
''' uses for a trial run by setting TestNewControllerMap and calling Main.ChangeController for 0 and
''' 1, and btnOk applies for good before starting the save timer. Closing the form ends any test,
''' and FormClosed releases the devices and the DirectInput object; rbCurrentProfileOnly limits both
''' the scan and the rewrite to the current profile.
''' </summary>
Public Class RemapControllers
    ''' <summary>
    ''' Distinct controller IDs found in macros. RescanMacros refills this list and sorts it before
    ''' building rows.
    ''' </summary>
    Private Controllers As List(Of Short)
    ''' <summary>
    ''' Devices found by GetCurrentControllers; each one is acquired when added and released in
    ''' FormClosed.
    ''' </summary>
    Private _myjoystick As List(Of MyJoystick)
    ''' <summary>
    ''' Device numbers of the connected controllers as text, sorted; every row's drop-down gets this
    ''' list as its choices.
    ''' </summary>
    Private _myjostickIDs As List(Of String)
    ''' <summary>
    ''' Kept at form level so FormClosed can dispose it after the devices are released.
    ''' </summary>
    Private _dinput As SharpDX.DirectInput.DirectInput
    ''' <summary>
    ''' True from a test run until OK is pressed or the form closes.
    ''' </summary>
    Public TestNewControllerMap As Boolean = False

    ''' <summary>
    ''' One remap pair: the old controller ID text from a row's label and the new ID text chosen in
    ''' its drop-down.
    ''' </summary>
    Structure FromToList
        Public FromID As String
        Public ToID As String
    End Structure

    ''' <summary>
    ''' One enumerated device. DeviceNumber is the DirectInput JoystickId plus one.
    ''' </summary>
    Private Structure MyJoystick
        Public DeviceNumber As Integer
        Public Joystick As SharpDX.DirectInput.Joystick
        Public Name As String
        Public GUID As Global.System.Guid
    End Structure

    ''' <summary>
    ''' Rebuilt by CreateFromToList on every test or OK, so it always reflects the rows as they
    ''' stand at that moment.
    ''' </summary>
    Public fromto As List(Of FromToList)

    ''' <summary>
    ''' Builds the pairs, asks for confirmation, then walks every profile, or only the current one,
    ''' and replaces matching command controller IDs. The form stays open when there is nothing to
    ''' change.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        CreateFromToList()
        ' Counts rewritten commands for the final message.
        Dim cnt As Long = 0
        If fromto.Count > 0 Then
            Dim d = MessageBox.Show("This changes will be permanent!" & vbCrLf & vbCrLf & "Are you sure?", "Remap Controllers", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
            If d = DialogResult.Cancel Then Exit Sub
            For p As Integer = 0 To Main._Profiles.Count - 1
                If Main._Profiles(p).Commands Is Nothing Then Continue For
                If Main._Profiles(p).Commands.Count = 0 Then Continue For
                If rbCurrentProfileOnly.Checked Then
                    If p <> Main.CurrentProfileIndex Then Continue For
                End If
                For c As Integer = 0 To Main._Profiles(p).Commands.Count - 1
                    ' Empty commands and commands without a controller are skipped, so only macros
                    ' bound to a controller are counted.
                    If Main._Profiles(p).Commands(c) = Nothing Then Continue For
                    If Main._Profiles(p).Commands(c).Controller = Nothing Then Continue For
                    ' The first matching pair wins, and Exit For stops the search. With pairs 1→2
                    ' and 2→3, a command on 1 becomes 2 and is not then turned into 3.
                    For a As Integer = 0 To fromto.Count - 1
                        If Main._Profiles(p).Commands(c).Controller.ID = fromto.Item(a).FromID Then
                            Main._Profiles(p).Commands(c).Controller.ID = fromto.Item(a).ToID
                            cnt += 1
                            Exit For
                        End If
                    Next
                Next
            Next
            ' Saving is handed to Main's timer rather than done here.
            Main.TimerSaveData.Enabled = True
            TestNewControllerMap = False
            ' Restarts controllers 0 and 1 through Main, so the new IDs and the end of any test
            ' both take effect.
            If Main._AppConfig.WasUsingController Then
                Main.ChangeController(0)
                Main.ChangeController(1)
            End If

            MsgBox("Remapping done. Changed " & cnt & " macros!", MsgBoxStyle.OkOnly, "VoiceMacro - Remap Controllers")
        Else
            MsgBox("Nothing to change!", MsgBoxStyle.OkOnly, "VoiceMacro - Remap Controllers")
            Exit Sub
        End If
        Me.Close()
    End Sub


    ''' <summary>
    ''' Reads each RemapControl row in pnMain and keeps only the rows whose selection differs from
    ''' the original ID and is not "ignore".
    ''' </summary>
    Private Sub CreateFromToList()
        fromto = New List(Of FromToList)
        For a As Integer = 0 To pnMain.Controls.Count - 1
            ' Assumes every control in pnMain is a RemapControl, which RescanMacros ensures by
            ' adding nothing else.
            Dim r As RemapControl = pnMain.Controls.Item(a)
            ' A row showing "2" with "2" selected adds nothing.
            If r.lblControllerID.Text = r.dudNewController.Text Then Continue For
            If r.dudNewController.Text = "ignore" Then Continue For
            Dim item As FromToList
            ' Resets both fields of the structure before they are filled.
            item = Nothing

            item.FromID = r.lblControllerID.Text
            item.ToID = r.dudNewController.Text
            fromto.Add(item)
        Next

    End Sub

    ''' <summary>
    ''' Clears and rebuilds the rows from the controller IDs used by macros in the chosen scope. It
    ''' needs _myjoystick and _myjostickIDs to be filled first.
    ''' </summary>
    Private Sub RescanMacros()
        Controllers = New List(Of Short)
        ' Rows are removed before the empty-profile check, so a rescan never leaves stale rows
        ' behind.
        pnMain.Controls.Clear()
        If Main._Profiles Is Nothing Then Exit Sub
        For p As Integer = 0 To Main._Profiles.Count - 1
            If Main._Profiles(p).Commands Is Nothing Then Continue For
            If Main._Profiles(p).Commands.Count = 0 Then Continue For
            If rbCurrentProfileOnly.Checked Then
                If p <> Main.CurrentProfileIndex Then Continue For
            End If
            For c As Integer = 0 To Main._Profiles(p).Commands.Count - 1
                If Main._Profiles(p).Commands(c) = Nothing Then Continue For
                If Main._Profiles(p).Commands(c).Controller = Nothing Then Continue For
                ' AddController skips duplicates, so each ID gets one row no matter how many
                ' macros use it.
                AddController(Main._Profiles(p).Commands(c).Controller.ID)
            Next
        Next
        If Controllers.Count = 0 Then
            MsgBox("No profiles found using controllers!", MsgBoxStyle.OkOnly, "VoiceMacro - Remap Controllers")
            Exit Sub
        End If
        ' Sorted so the rows appear in ascending ID order.
        Controllers.Sort()
        For m As Integer = 0 To Controllers.Count - 1
            Dim r As New RemapControl
            r.lblControllerID.Text = CStr(Controllers(m))
            ' Every row offers all connected device numbers.
            For f As Integer = 0 To _myjostickIDs.Count - 1
                r.dudNewController.Items.Add(_myjostickIDs(f))
            Next
            ' When a connected device has the same number, it is preselected and named; otherwise
            ' the row is marked as ignored.
            If CheckControllerExists(Controllers(m)) Then
                r.dudNewController.SelectedItem = Controllers(m).ToString
                r.lblNewControllerName.Text = GetControllerName(Controllers(m))
            Else
                r.dudNewController.SelectedItem = 0
                r.lblNewControllerName.Text = "(ignored)"
            End If
            ' Rows are stacked by hand: with a row height of 30, the third row (m=2) sits at top
            ' 62.
            r.Top = (m * r.Height) + 2
            r.Anchor += AnchorStyles.Right
            pnMain.Controls.Add(r)
        Next

    End Sub

    ''' <summary>
    ''' Linear search keeps Controllers free of duplicates; insertion order doesn't matter because
    ''' RescanMacros sorts afterwards.
    ''' </summary>
    Private Sub AddController(ByRef Controller As Short)
        Dim b As Boolean = False
        For a As Integer = 0 To Controllers.Count - 1
            If Controller = Controllers.Item(a) Then
                b = True
                Exit For
            End If
        Next
        If b = False Then
            Controllers.Add(Controller)
        End If
    End Sub

    ''' <summary>
    ''' Non-numeric text such as "ignore" gives "(ignored)". A number that matches no device gives
    ''' "N/A"; a match gives the name followed by the GUID in braces.
    ''' </summary>
    Public Function GetControllerName(ByRef ID As String) As String
        If Not IsNumeric(ID) Then Return "(ignored)"
        For a As Integer = 0 To _myjoystick.Count - 1
            ' The string ID is compared with the integer DeviceNumber through Visual Basic's
            ' implicit conversion.
            If ID = _myjoystick(a).DeviceNumber Then Return (_myjoystick(a).Name & " {" & _myjoystick(a).GUID.ToString & "}")
        Next
        Return "N/A"
    End Function


    ''' <summary>
    ''' True when any enumerated device has this number.
    ''' </summary>
    Private Function CheckControllerExists(ByRef ID As Short) As Boolean
        For a As Integer = 0 To _myjoystick.Count - 1
            If ID = _myjoystick(a).DeviceNumber Then Return True
        Next
        Return False
    End Function

    Private Sub rbGlobal_CheckedChanged(sender As Object, e As EventArgs) Handles rbGlobal.CheckedChanged
        ' A rescan only runs while the form is visible; the first scan comes from Shown.
        If Me.Visible Then RescanMacros()
    End Sub

    Private Sub rbCurrentProfileOnly_CheckedChanged(sender As Object, e As EventArgs) Handles rbCurrentProfileOnly.CheckedChanged

    End Sub

    ''' <summary>
    ''' Device enumeration must come before RescanMacros, because the rows read the device list and
    ''' the ID choices.
    ''' </summary>
    Private Sub RemapControllers_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If Main._Profiles Is Nothing Then
            MsgBox("Create some profiles and macros first!", MsgBoxStyle.OkOnly, "VoiceMacro - Remap Controllers")
            Me.Close()
            Exit Sub
        End If

        GetCurrentControllers()
        Call RescanMacros()

    End Sub

    ''' <summary>
    ''' Enumerates six DirectInput device classes with identical bodies, acquiring each device. It
    ''' then fills _myjostickIDs and the text summary of all controllers.
    ''' </summary>
    Private Sub GetCurrentControllers()
        _myjoystick = New List(Of MyJoystick)
        Dim dinput As SharpDX.DirectInput.DirectInput = New SharpDX.DirectInput.DirectInput()
        _dinput = dinput
        For Each deviceInstance As SharpDX.DirectInput.DeviceInstance In dinput.GetDevices(SharpDX.DirectInput.DeviceType.Gamepad, SharpDX.DirectInput.DeviceEnumerationFlags.AllDevices)
            ' Instances whose GUID equals Nothing are skipped.
            If deviceInstance.InstanceGuid <> Nothing Then
                Dim myinput As MyJoystick
                myinput = Nothing
                myinput.Joystick = New SharpDX.DirectInput.Joystick(dinput, deviceInstance.InstanceGuid)
                ' The buffer size is set before Acquire.
                myinput.Joystick.Properties.BufferSize = 128
                myinput.Name = deviceInstance.ProductName
                myinput.GUID = deviceInstance.InstanceGuid
                ' JoystickId 0 becomes ID 1, so device numbers start at 1.
                myinput.DeviceNumber = myinput.Joystick.Properties.JoystickId + 1
                _myjoystick.Add(myinput)
                ' The item is read back from the list to call Acquire. Joystick is a class, so
                ' this acquires the same object that was just stored.
                _myjoystick(_myjoystick.Count - 1).Joystick.Acquire()
            End If

        Next
        For Each deviceInstance As SharpDX.DirectInput.DeviceInstance In dinput.GetDevices(SharpDX.DirectInput.DeviceType.Joystick, SharpDX.DirectInput.DeviceEnumerationFlags.AllDevices)
            If deviceInstance.InstanceGuid <> Nothing Then
                Dim myinput As MyJoystick
                myinput = Nothing
                myinput.Joystick = New SharpDX.DirectInput.Joystick(dinput, deviceInstance.InstanceGuid)
                myinput.Joystick.Properties.BufferSize = 128
                myinput.Name = deviceInstance.ProductName
                myinput.GUID = deviceInstance.InstanceGuid
                myinput.DeviceNumber = myinput.Joystick.Properties.JoystickId + 1
                _myjoystick.Add(myinput)
                _myjoystick(_myjoystick.Count - 1).Joystick.Acquire()
            End If

        Next

        For Each deviceInstance As SharpDX.DirectInput.DeviceInstance In dinput.GetDevices(SharpDX.DirectInput.DeviceType.Flight, SharpDX.DirectInput.DeviceEnumerationFlags.AllDevices)
            If deviceInstance.InstanceGuid <> Nothing Then
                Dim myinput As MyJoystick
                myinput = Nothing
                myinput.Joystick = New SharpDX.DirectInput.Joystick(dinput, deviceInstance.InstanceGuid)
                myinput.Joystick.Properties.BufferSize = 128
                myinput.Name = deviceInstance.ProductName
                myinput.GUID = deviceInstance.InstanceGuid
                myinput.DeviceNumber = myinput.Joystick.Properties.JoystickId + 1
                _myjoystick.Add(myinput)
                _myjoystick(_myjoystick.Count - 1).Joystick.Acquire()
            End If
        Next

        For Each deviceInstance As SharpDX.DirectInput.DeviceInstance In dinput.GetDevices(SharpDX.DirectInput.DeviceType.FirstPerson, SharpDX.DirectInput.DeviceEnumerationFlags.AllDevices)
            If deviceInstance.InstanceGuid <> Nothing Then
                Dim myinput As MyJoystick
                myinput = Nothing
                myinput.Joystick = New SharpDX.DirectInput.Joystick(dinput, deviceInstance.InstanceGuid)
                myinput.Joystick.Properties.BufferSize = 128
                myinput.Name = deviceInstance.ProductName
                myinput.GUID = deviceInstance.InstanceGuid
                myinput.DeviceNumber = myinput.Joystick.Properties.JoystickId + 1
                _myjoystick.Add(myinput)
                _myjoystick(_myjoystick.Count - 1).Joystick.Acquire()
            End If
        Next

        For Each deviceInstance As SharpDX.DirectInput.DeviceInstance In dinput.GetDevices(SharpDX.DirectInput.DeviceType.Driving, SharpDX.DirectInput.DeviceEnumerationFlags.AllDevices)
            If deviceInstance.InstanceGuid <> Nothing Then
                Dim myinput As MyJoystick
                myinput = Nothing
                myinput.Joystick = New SharpDX.DirectInput.Joystick(dinput, deviceInstance.InstanceGuid)
                myinput.Joystick.Properties.BufferSize = 128
                myinput.Name = deviceInstance.ProductName
                myinput.GUID = deviceInstance.InstanceGuid
                myinput.DeviceNumber = myinput.Joystick.Properties.JoystickId + 1
                _myjoystick.Add(myinput)
                _myjoystick(_myjoystick.Count - 1).Joystick.Acquire()
            End If
        Next

        For Each deviceInstance As SharpDX.DirectInput.DeviceInstance In dinput.GetDevices(SharpDX.DirectInput.DeviceType.Supplemental, SharpDX.DirectInput.DeviceEnumerationFlags.AllDevices)
            If deviceInstance.InstanceGuid <> Nothing Then
                Dim myinput As MyJoystick
                myinput = Nothing
                myinput.Joystick = New SharpDX.DirectInput.Joystick(dinput, deviceInstance.InstanceGuid)
                myinput.Joystick.Properties.BufferSize = 128
                myinput.Name = deviceInstance.ProductName
                myinput.GUID = deviceInstance.InstanceGuid
                myinput.DeviceNumber = myinput.Joystick.Properties.JoystickId + 1
                _myjoystick.Add(myinput)
                _myjoystick(_myjoystick.Count - 1).Joystick.Acquire()
            End If
        Next

        ' Warns the user and asks the form to close when no device of any class was found.
        If _myjoystick.Count = 0 Then
            MsgBox("No controllers found!", MsgBoxStyle.OkOnly, "VoiceMacro - Error")
            Me.Close()
        End If

        _myjostickIDs = New List(Of String)
        txtAllControllers.Text = ""
        For a As Integer = 0 To _myjoystick.Count - 1
            ' The integer device number is stored as text, matching the drop-down items and the
            ' label text.
            _myjostickIDs.Add(_myjoystick.Item(a).DeviceNumber)
            txtAllControllers.Text &= "ID " & _myjoystick.Item(a).DeviceNumber & ": " & _myjoystick.Item(a).Name & "   {" & _myjoystick.Item(a).GUID.ToString & "}"
            ' A line break goes between entries but not after the last one.
            If a < _myjoystick.Count - 1 Then txtAllControllers.Text &= vbCrLf
        Next
        ' Sorted as strings, so "10" comes before "2".
        _myjostickIDs.Sort()
    End Sub

    ''' <summary>
    ''' Tries the current rows without touching any macro: it raises TestNewControllerMap and
    ''' restarts controllers 0 and 1 through Main.
    ''' </summary>
    Private Sub btnTest_Click(sender As Object, e As EventArgs) Handles btnTest.Click
        CreateFromToList()
        If fromto.Count = 0 Then
            MsgBox("Nothing to test!", MsgBoxStyle.OkOnly, "VoiceMacro - Remap Controllers")
            Exit Sub
        End If
        TestNewControllerMap = True
        Main.ChangeController(0)
        Main.ChangeController(1)
    End Sub

    ''' <summary>
    ''' Ends test mode by clearing the flag and, if Main was using a controller, restarting
    ''' controllers 0 and 1. The close is never cancelled.
    ''' </summary>
    Private Sub RemapControllers_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If TestNewControllerMap Then
            TestNewControllerMap = False
            If Main._AppConfig.WasUsingController Then
                Main.ChangeController(0)
                Main.ChangeController(1)
            End If
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Unacquires and disposes every device and then the DirectInput object. The null checks cover
    ''' a form that closed before enumeration ran.
    ''' </summary>
    Private Sub RemapControllers_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If _myjoystick IsNot Nothing Then
            For Each j As MyJoystick In _myjoystick
                If j.Joystick IsNot Nothing Then
                    j.Joystick.Unacquire()
                    j.Joystick.Dispose()
                End If
            Next
        End If
        If _dinput IsNot Nothing Then
            _dinput.Dispose()
            _dinput = Nothing
        End If
    End Sub

End Class
