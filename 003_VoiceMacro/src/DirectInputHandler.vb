' Reads buttons and hat switches from DirectInput game controllers in a polling loop and turns
' them into hotkey events for the form the handler was built with. PollController enumerates six
' device types and acquires only the devices that some binding in CurrentController names as its
' device or modifier device. It then drains each acquired device's buffered updates every 10 ms.
' Each update is stored in ButtonStateCache and passed to ButtonInput, which matches it against
' the bindings, tracks modifier buttons and multi-click counts, and invokes the form's
' ProcessHotKeyEvent. CheckControllerModifier reads the same cache to refuse a binding while other
' buttons on that device are held.
Imports SharpDX.DirectInput
Imports System.Threading

Public Class DirectInputHandler

    ''' <summary>
    ''' Bindings passed in by the caller. Arrays are references, so the Clicked, DoubleClickTimer
    ''' and ModifierPressed values written here also land in the caller's array.
    ''' </summary>
    Private CurrentController As Main.ControllerCollection()
    ''' <summary>
    ''' System double-click time in milliseconds, read once at construction; later changes to the
    ''' system setting are not seen.
    ''' </summary>
    Private dclcktime As Integer = SystemInformation.DoubleClickTime

    ''' <summary>
    ''' Form used as the Invoke target, so log lines and hotkey events run on the form's thread
    ''' rather than on the polling thread.
    ''' </summary>
    Private f As Main
    ''' <summary>
    ''' Checked inside the polling loop; once it is set, the next pass over a polled device releases
    ''' every device and returns from PollController.
    ''' </summary>
    Private abortpoll As Boolean = False

    ''' <summary>
    ''' Pairs a device number string with a button number; the two operators treat two values as
    ''' equal only when both fields match.
    ''' </summary>
    Private Structure ControllerButton

        Dim Controller As String
        Dim Button As Integer

        Public Shared Operator =(ByVal c1 As ControllerButton, ByVal c2 As ControllerButton) As Boolean
            If c1.Controller <> c2.Controller Then
                Return False
            ElseIf c1.Button <> c2.Button Then
                Return False
            Else
                Return True
            End If

        End Operator

        Public Shared Operator <>(ByVal c1 As ControllerButton, ByVal c2 As ControllerButton) As Boolean
            If c1.Controller <> c2.Controller Then
                Return True
            ElseIf c1.Button <> c2.Button Then
                Return True
            Else
                Return False
            End If

        End Operator

    End Structure

    ''' <summary>
    ''' One row per polled device. Button has 168 slots: 0 to 127 hold buttons at index button
    ''' number minus one, and 130 to 167 hold hat directions at their own hotkey number. A slot
    ''' holds 1 while down; released buttons hold 2 and released hat directions hold 0, so only 1
    ''' counts as held.
    ''' </summary>
    Private Structure ButtonState
        Dim Controller As String
        Dim Button As Integer()
    End Structure

    ''' <summary>
    ''' One enumerated device. DeviceNumber is the 1-based number that bindings use. DoPoll says
    ''' whether any binding refers to the device, and only those devices are acquired and read.
    ''' </summary>
    Private Structure MyJoystick
        Dim DeviceNumber As Integer
        Dim Joystick As Joystick
        Dim Name As String
        Dim GUID As Guid
        Dim DoPoll As Boolean
    End Structure

    ''' <summary>
    ''' Starts empty and is sized by PollController after enumeration; ResetPOVState and
    ''' CheckControllerModifier read and write it on the polling thread.
    ''' </summary>
    Private ButtonStateCache As ButtonState() = {}

    ''' <summary>
    ''' Signatures used with Invoke to call the form's hotkey and log methods on the form's thread.
    ''' </summary>
    Delegate Sub ProcessHotKeyEvent(ByVal pIndex As Integer, ByVal cIndex As Integer, ByVal Direction As Integer, ByVal type As Integer)
    Delegate Sub WriteToLogEvent(ByVal text As String, ByVal color As System.Drawing.Color, ByVal tag As String, ByVal sign As String, ByVal statusText As String)

    ''' <summary>
    ''' Only stores the references; no device is opened until StartHandlers runs.
    ''' </summary>
    Public Sub New(_CurrentController As Main.ControllerCollection(), ByRef _f As Main)
        f = _f

        CurrentController = _CurrentController

        abortpoll = False

    End Sub

    ''' <summary>
    ''' Runs the polling loop on the calling thread and does not return until polling ends, so the
    ''' caller's thread is tied up for the whole life of polling.
    ''' </summary>
    Public Sub StartHandlers()

        PollController()

    End Sub

    ''' <summary>
    ''' Only raises the flag; the devices are released by the polling loop on its next pass over a
    ''' polled device, not here.
    ''' </summary>
    Private Sub RemoveHandlers()
        abortpoll = True

    End Sub

    ''' <summary>
    ''' True when any binding's au or ControllerModifier equals ControllerID; with no bindings it
    ''' returns False, and the device is then left unacquired.
    ''' </summary>
    Private Function CheckDoPoll(ByVal ControllerID As Integer) As Boolean
        For i As Integer = 0 To CurrentController.Count - 1
            If CurrentController(i).Controller.au = ControllerID Then
                Return True
            End If
            If CurrentController(i).Controller.ControllerModifier = ControllerID Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Each pass of the outer Do builds a fresh DirectInput object and device list, so after an
    ''' error the devices are enumerated again from scratch. It leaves the outer loop when no
    ''' devices are found or the thread is interrupted, and it returns from inside when abortpoll is
    ''' set.
    ''' </summary>
    Private Sub PollController()

        Do

            Dim Joysticks As New List(Of MyJoystick)
            Dim dInput As New DirectInput()

            Try

                'Poll Game Pads
                For Each devInstance As DeviceInstance In dInput.GetDevices(DeviceType.Gamepad, DeviceEnumerationFlags.AllDevices)

                    If devInstance.InstanceGuid <> Guid.Empty Then
                        Dim NewMyJoystick As New MyJoystick
                        NewMyJoystick.Joystick = New Joystick(dInput, devInstance.InstanceGuid)
                        ' The buffer size must be set before Acquire for GetBufferedData to return
                        ' updates; 128 entries is how many changes a device can queue between two
                        ' reads.
                        NewMyJoystick.Joystick.Properties.BufferSize = 128
                        NewMyJoystick.Name = devInstance.ProductName
                        NewMyJoystick.GUID = devInstance.InstanceGuid
                        ' Bindings count devices from 1, so JoystickId 0 becomes device 1; this
                        ' leaves 0 free to mean "no modifier device" in ControllerModifier.
                        NewMyJoystick.DeviceNumber = NewMyJoystick.Joystick.Properties.JoystickId + 1
                        NewMyJoystick.DoPoll = CheckDoPoll(NewMyJoystick.DeviceNumber)
                        Joysticks.Add(NewMyJoystick)
                        ' Only devices that some binding refers to are acquired; the others stay
                        ' in the list so they are still disposed on exit, but they are never
                        ' polled.
                        If NewMyJoystick.DoPoll Then Joysticks(Joysticks.Count - 1).Joystick.Acquire()

                    End If
                Next

                'Poll Standard Joysticks
                For Each devInstance As DeviceInstance In dInput.GetDevices(DeviceType.Joystick, DeviceEnumerationFlags.AllDevices)

                    If devInstance.InstanceGuid <> Guid.Empty Then
                        Dim NewMyJoystick As New MyJoystick
                        NewMyJoystick.Joystick = New Joystick(dInput, devInstance.InstanceGuid)
                        NewMyJoystick.Joystick.Properties.BufferSize = 128
                        NewMyJoystick.Name = devInstance.ProductName
                        NewMyJoystick.GUID = devInstance.InstanceGuid
                        NewMyJoystick.DeviceNumber = NewMyJoystick.Joystick.Properties.JoystickId + 1
                        NewMyJoystick.DoPoll = CheckDoPoll(NewMyJoystick.DeviceNumber)
                        Joysticks.Add(NewMyJoystick)

                        If NewMyJoystick.DoPoll Then Joysticks(Joysticks.Count - 1).Joystick.Acquire()

                    End If

                Next

                'Poll Flight sticks
                For Each devInstance As DeviceInstance In dInput.GetDevices(DeviceType.Flight, DeviceEnumerationFlags.AllDevices)

                    If devInstance.InstanceGuid <> Guid.Empty Then
                        Dim NewMyJoystick As New MyJoystick
                        NewMyJoystick.Joystick = New Joystick(dInput, devInstance.InstanceGuid)
                        NewMyJoystick.Joystick.Properties.BufferSize = 128
                        NewMyJoystick.Name = devInstance.ProductName
                        NewMyJoystick.GUID = devInstance.InstanceGuid
                        NewMyJoystick.DeviceNumber = NewMyJoystick.Joystick.Properties.JoystickId + 1
                        NewMyJoystick.DoPoll = CheckDoPoll(NewMyJoystick.DeviceNumber)
                        Joysticks.Add(NewMyJoystick)
                        If NewMyJoystick.DoPoll Then Joysticks(Joysticks.Count - 1).Joystick.Acquire()

                    End If
                Next

                'Poll FirstPerson devices
                For Each devInstance As DeviceInstance In dInput.GetDevices(DeviceType.FirstPerson, DeviceEnumerationFlags.AllDevices)

                    If devInstance.InstanceGuid <> Guid.Empty Then
                        Dim NewMyJoystick As New MyJoystick
                        NewMyJoystick.Joystick = New Joystick(dInput, devInstance.InstanceGuid)
                        NewMyJoystick.Joystick.Properties.BufferSize = 128
                        NewMyJoystick.Name = devInstance.ProductName
                        NewMyJoystick.GUID = devInstance.InstanceGuid
                        NewMyJoystick.DeviceNumber = NewMyJoystick.Joystick.Properties.JoystickId + 1
                        NewMyJoystick.DoPoll = CheckDoPoll(NewMyJoystick.DeviceNumber)
                        Joysticks.Add(NewMyJoystick)
                        If NewMyJoystick.DoPoll Then Joysticks(Joysticks.Count - 1).Joystick.Acquire()

                    End If
                Next

                'Poll steering
                For Each devInstance As DeviceInstance In dInput.GetDevices(DeviceType.Driving, DeviceEnumerationFlags.AllDevices)

                    If devInstance.InstanceGuid <> Guid.Empty Then
                        Dim NewMyJoystick As New MyJoystick
                        NewMyJoystick.Joystick = New Joystick(dInput, devInstance.InstanceGuid)
                        NewMyJoystick.Joystick.Properties.BufferSize = 128
                        NewMyJoystick.Name = devInstance.ProductName
                        NewMyJoystick.GUID = devInstance.InstanceGuid
                        NewMyJoystick.DeviceNumber = NewMyJoystick.Joystick.Properties.JoystickId + 1
                        NewMyJoystick.DoPoll = CheckDoPoll(NewMyJoystick.DeviceNumber)
                        Joysticks.Add(NewMyJoystick)
                        If NewMyJoystick.DoPoll Then Joysticks(Joysticks.Count - 1).Joystick.Acquire()

                    End If
                Next

                'Poll LiveGame devices
                For Each devInstance As DeviceInstance In dInput.GetDevices(DeviceType.Supplemental, DeviceEnumerationFlags.AllDevices)

                    If devInstance.InstanceGuid <> Guid.Empty Then
                        Dim NewMyJoystick As New MyJoystick
                        NewMyJoystick.Joystick = New Joystick(dInput, devInstance.InstanceGuid)
                        NewMyJoystick.Joystick.Properties.BufferSize = 128
                        NewMyJoystick.Name = devInstance.ProductName
                        NewMyJoystick.GUID = devInstance.InstanceGuid
                        NewMyJoystick.DeviceNumber = NewMyJoystick.Joystick.Properties.JoystickId + 1
                        NewMyJoystick.DoPoll = CheckDoPoll(NewMyJoystick.DeviceNumber)
                        Joysticks.Add(NewMyJoystick)
                        If NewMyJoystick.DoPoll Then Joysticks(Joysticks.Count - 1).Joystick.Acquire()

                    End If
                Next

                ' With nothing to poll, the method logs a warning and leaves the outer loop for
                ' good; it does not retry until StartHandlers is called again.
                If Joysticks.Count = 0 Then
                    f.Invoke(New WriteToLogEvent(AddressOf Main.WriteToLog), "Warning, no controllers found", Color.OrangeRed, "-1", "i", Nothing)
                    dInput.Dispose()
                    Exit Do
                End If

                Dim foundAtLeastOneJoystick As Boolean = False
                Dim foundAtLeastOneModifierJoystick As Boolean = False
                Dim noobIndex As Integer = 0
                ' Checks each binding's main and modifier devices against the enumerated ones and
                ' logs only the first missing device found. Polling goes on either way, and
                ' ButtonInput never receives that device number.
                For i As Integer = 0 To CurrentController.Count - 1
                    foundAtLeastOneJoystick = False
                    foundAtLeastOneModifierJoystick = False
                    For phyJoy As Integer = 0 To Joysticks.Count - 1
                        If CurrentController(i).Controller.au = Joysticks(phyJoy).DeviceNumber Then
                            foundAtLeastOneJoystick = True
                            Exit For
                        End If
                    Next

                    For phyJoy As Integer = 0 To Joysticks.Count - 1
                        ' A ControllerModifier of 0 means the binding has no modifier device,
                        ' which counts as found.
                        If CurrentController(i).Controller.ControllerModifier > 0 Then
                            If CurrentController(i).Controller.ControllerModifier = Joysticks(phyJoy).DeviceNumber Then
                                foundAtLeastOneModifierJoystick = True
                                Exit For
                            End If
                        Else
                            foundAtLeastOneModifierJoystick = True
                        End If

                    Next

                    If Not foundAtLeastOneJoystick Then
                        f.Invoke(New WriteToLogEvent(AddressOf Main.WriteToLog), "Warning, controller " & CurrentController(i).Controller.au & " is missing!", Color.Red, "-1", "i", Nothing)
                        Exit For
                    ElseIf Not foundAtLeastOneModifierJoystick Then
                        f.Invoke(New WriteToLogEvent(AddressOf Main.WriteToLog), "Warning, controller " & CurrentController(i).Controller.ControllerModifier & " is missing!", Color.Red, "-1", "i", Nothing)
                        Exit For
                    End If
                Next


                'Init button state to zero
                ReDim ButtonStateCache(Joysticks.Count)
                ' ReDim with Joysticks.Count as the upper bound gives one more row than there are
                ' devices. Rows are filled in the order of the polled devices only, so a row index
                ' is not the device's list position; FindCacheRow looks rows up by device number.
                For i As Integer = 0 To ButtonStateCache.Count - 1
                    ' An upper bound of 167 gives the 168 slots that CheckControllerModifier
                    ' scans.
                    ReDim ButtonStateCache(i).Button(167)
                Next
                Dim counter As Integer = 0
                Dim rightfirevalue As Integer = 0
                Dim newhatvalue As Short = 0
                ' Inner loop: poll every acquired device, then drain each one's buffered updates,
                ' then wait 10 ms.
                Do
                    For Each j As MyJoystick In Joysticks
                        If j.DoPoll Then j.Joystick.Poll()
                    Next
                    ' counter is the cache row of the current polled device. It only advances for
                    ' polled devices, which matches how rows are assigned.
                    counter = 0
                    For Each j As MyJoystick In Joysticks

                        If Not j.DoPoll Then

                        Else


                            ' The abort flag is only seen here, inside a polled device's branch.
                            ' It unacquires and disposes every device, not only the current one,
                            ' before returning.
                            If abortpoll Then

                                For Each j2 As MyJoystick In Joysticks
                                    If Not j2.DoPoll Then
                                        j2.Joystick.Dispose()
                                    Else


                                        j2.Joystick.Unacquire()
                                        j2.Joystick.Dispose()

                                    End If
                                Next
                                dInput.Dispose()
                                Exit Sub

                            End If


                            ' Joysticks exist
                            ButtonStateCache(counter).Controller = CStr(j.DeviceNumber)
                            ' Returns the updates queued since the previous read, in order, so
                            ' each press and release between two passes is handled separately.
                            Dim state As JoystickUpdate() = j.Joystick.GetBufferedData()
                            Dim sidx As Short

                            For Each v As JoystickUpdate In state

                                ' Offsets 48 to 175 are the 128 button offsets of DirectInput's
                                ' joystick state. A value of 128 means pressed (sidx 1, down), and
                                ' anything else means released (sidx 2, up). The cache slot is the
                                ' 0-based button and ButtonInput gets the 1-based number: offset
                                ' 50 goes to slot 2 and button 3.
                                If v.Offset > 47 And v.Offset < 176 Then

                                    If v.Value = 128 Then
                                        sidx = 1
                                    Else
                                        sidx = 2
                                    End If

                                    ' The cache is updated before ButtonInput runs, so
                                    ' CheckControllerModifier already sees this button as held;
                                    ' that is why it skips the binding's own button.
                                    ButtonStateCache(counter).Button(v.Offset - 48) = sidx

                                    ButtonInput(j.DeviceNumber, v.Offset - 47, sidx)

                                ElseIf v.Offset > 31 And v.Offset < 45 Then 'check for hat

                                    ' Offsets 32, 36, 40 and 44 are the four hat switches; each
                                    ' hat gets a block of hotkey numbers starting at 130, 140, 150
                                    ' or 160.
                                    Select Case v.Offset
                                        Case 32
                                            rightfirevalue = 130
                                        Case 36
                                            rightfirevalue = 140
                                        Case 40
                                            rightfirevalue = 150
                                        Case 44
                                            rightfirevalue = 160
                                    End Select

                                    ' Hat values are hundredths of a degree clockwise from north,
                                    ' in eight steps of 4500. For example, hat offset 40 at 27000
                                    ' becomes 150 + 6 = 156. A centred hat reports -1, which
                                    ' leaves newhatvalue unchanged, but that case stops at the
                                    ' Continue For below.
                                    Select Case v.Value
                                        Case 0
                                            newhatvalue = 0
                                        Case 4500
                                            newhatvalue = 1
                                        Case 9000
                                            newhatvalue = 2
                                        Case 13500
                                            newhatvalue = 3
                                        Case 18000
                                            newhatvalue = 4
                                        Case 22500
                                            newhatvalue = 5
                                        Case 27000
                                            newhatvalue = 6
                                        Case 31500
                                            newhatvalue = 7
                                    End Select

                                    ' Releases the directions of this hat that the new value no
                                    ' longer covers before pressing the new one; a centred hat
                                    ' releases every hat direction on the device and sends nothing
                                    ' else.
                                    CheckPOVState(counter, v.Value, j.DeviceNumber, rightfirevalue)

                                    If v.Value = -1 Then Continue For

                                    ' A hat direction is sent as a down event on each update that
                                    ' reports it; its up event comes later from ResetPOVState.
                                    ButtonStateCache(counter).Button(rightfirevalue + newhatvalue) = 1
                                    ButtonInput(j.DeviceNumber, rightfirevalue + newhatvalue, 1)

                                End If

                            Next

                            counter += 1

                        End If

                    Next

                    ' Limits the loop to about a hundred passes a second; an Interrupt during this
                    ' sleep lands in the ThreadInterruptedException handler below.
                    Thread.Sleep(10)
                Loop

            Catch ex As ThreadInterruptedException

                ' An interrupt of the polling thread releases every device and ends polling for
                ' good; errors during cleanup are ignored.
                Try
                    For Each j2 As MyJoystick In Joysticks
                        If Not j2.DoPoll Then
                            j2.Joystick.Dispose()
                        Else


                            j2.Joystick.Unacquire()
                            j2.Joystick.Dispose()

                        End If
                    Next
                    dInput.Dispose()
                Catch ex2 As Exception

                End Try

                Exit Do

            Catch ex As Exception
                ' Any other error releases everything, waits a second, and lets the outer loop
                ' enumerate and acquire the devices again; this repeats once a second while the
                ' error persists.
                Try
                    For Each j2 As MyJoystick In Joysticks
                        If Not j2.DoPoll Then
                            j2.Joystick.Dispose()
                        Else


                            j2.Joystick.Unacquire()
                            j2.Joystick.Dispose()

                        End If
                    Next
                    dInput.Dispose()
                Catch ex2 As Exception

                End Try
                Thread.Sleep(1000)

            End Try

        Loop

    End Sub

    ''' <summary>
    ''' Releases the direction slots of one hat that the new value no longer covers. A cardinal
    ''' direction releases the hat's other seven slots. A diagonal keeps itself and its two
    ''' neighbouring cardinals: north-east (povhat+1) leaves +0 north and +2 east held and releases
    ''' +3 to +7.
    ''' </summary>
    Private Sub CheckPOVState(ByVal index As Integer, ByVal povdir As Short, ByRef devnum As Integer, ByRef povhat As Short)

        Select Case povdir

            Case -1 'No Direction

                ' Clears the blocks of all four hats because this branch does not use povhat;
                ' slots such as 138 and 139 are never set, so they send nothing.
                For i As Integer = 130 To 167
                    ResetPOVState(index, devnum, i)
                Next

            Case 0 ' NORTH 

                ResetPOVState(index, devnum, povhat + 1)
                ResetPOVState(index, devnum, povhat + 2)
                ResetPOVState(index, devnum, povhat + 3)
                ResetPOVState(index, devnum, povhat + 4)
                ResetPOVState(index, devnum, povhat + 5)
                ResetPOVState(index, devnum, povhat + 6)
                ResetPOVState(index, devnum, povhat + 7)

            Case 4500 ' NORTH-EAST

                ResetPOVState(index, devnum, povhat + 3)
                ResetPOVState(index, devnum, povhat + 4)
                ResetPOVState(index, devnum, povhat + 5)
                ResetPOVState(index, devnum, povhat + 6)
                ResetPOVState(index, devnum, povhat + 7)

            Case 9000 ' EAST  

                ResetPOVState(index, devnum, povhat)
                ResetPOVState(index, devnum, povhat + 1)
                ResetPOVState(index, devnum, povhat + 3)
                ResetPOVState(index, devnum, povhat + 4)
                ResetPOVState(index, devnum, povhat + 5)
                ResetPOVState(index, devnum, povhat + 6)
                ResetPOVState(index, devnum, povhat + 7)

            Case 13500 ' SOUTH-EAST

                ResetPOVState(index, devnum, povhat)
                ResetPOVState(index, devnum, povhat + 1)
                ResetPOVState(index, devnum, povhat + 5)
                ResetPOVState(index, devnum, povhat + 6)
                ResetPOVState(index, devnum, povhat + 7)

            Case 18000 ' SOUTH 

                ResetPOVState(index, devnum, povhat)
                ResetPOVState(index, devnum, povhat + 1)
                ResetPOVState(index, devnum, povhat + 2)
                ResetPOVState(index, devnum, povhat + 3)
                ResetPOVState(index, devnum, povhat + 5)
                ResetPOVState(index, devnum, povhat + 6)
                ResetPOVState(index, devnum, povhat + 7)

            Case 22500 ' SOUTH-WEST

                ResetPOVState(index, devnum, povhat)
                ResetPOVState(index, devnum, povhat + 1)
                ResetPOVState(index, devnum, povhat + 2)
                ResetPOVState(index, devnum, povhat + 3)
                ResetPOVState(index, devnum, povhat + 7)

            Case 27000 ' WEST

                ResetPOVState(index, devnum, povhat)
                ResetPOVState(index, devnum, povhat + 1)
                ResetPOVState(index, devnum, povhat + 2)
                ResetPOVState(index, devnum, povhat + 3)
                ResetPOVState(index, devnum, povhat + 4)
                ResetPOVState(index, devnum, povhat + 5)
                ResetPOVState(index, devnum, povhat + 7)

            Case 31500 ' NORTH-WEST

                ResetPOVState(index, devnum, povhat + 1)
                ResetPOVState(index, devnum, povhat + 2)
                ResetPOVState(index, devnum, povhat + 3)
                ResetPOVState(index, devnum, povhat + 4)
                ResetPOVState(index, devnum, povhat + 5)

        End Select

    End Sub

    ''' <summary>
    ''' Sends an up event (direction 2) only if the slot was held, then clears it, so repeated
    ''' resets of an idle direction send nothing.
    ''' </summary>
    Private Sub ResetPOVState(ByVal index As Integer, ByRef devnum As Integer, ByRef povhat As Short)

        If ButtonStateCache(index).Button(povhat) = 1 Then
            ButtonInput(devnum, povhat, 2)
        End If
        ButtonStateCache(index).Button(povhat) = 0

    End Sub

    ''' <summary>
    ''' Scans the bindings in order for one whose device, button, direction (1 down, 2 up, compared
    ''' with OnBtnAction) and modifier state all match, and invokes the form's hotkey handler for
    ''' it. A binding whose modifier device and button match this event instead updates its
    ''' ModifierPressed.
    ''' </summary>
    Private Sub ButtonInput(ByVal controller As Short, ByVal button As Short, ByVal direction As Short)
        If CurrentController Is Nothing Then Exit Sub
        For i As Integer = 0 To CurrentController.Length - 1


            ' And and AndAlso share precedence and group left to right, so CheckControllerModifier
            ' runs only once device and button match, and direction is compared after it.
            If (CurrentController(i).Controller.au = controller _
                    And CurrentController(i).Controller.Button = button _
                    AndAlso CheckControllerModifier(i)) _
                    And direction = CurrentController(i).Controller.OnBtnAction Then

                ' Bindings with Clicks of 2 or 3 need that many matching events inside the window
                ' before firing; single-click bindings go straight to the Invoke.
                If CurrentController(i).Controller.Clicks > 1 Then

                    With CurrentController(i)

                        ' Ticks are 100 ns and the double-click time is in milliseconds, so
                        ' the window is dclcktime * 10000 ticks; 500 ms gives 5,000,000, and a
                        ' triple click uses 1.5 times that. A first click, or one after the
                        ' window, restarts the timer and the count.
                        If .Clicked = 0 Or (.Clicked > 0 And (Now.Ticks - .DoubleClickTimer) > (dclcktime * If(.Controller.Clicks = 3, 15000, 10000))) Then

                            .DoubleClickTimer = Now.Ticks
                            .Clicked = 0

                        End If

                        .Clicked += 1

                        If .Controller.Clicks = 2 Then

                            ' Not enough clicks yet: go on to the next binding if HasMoreOfThis
                            ' allows it, otherwise stop scanning.
                            If .Clicked < 2 Then
                                If CurrentController(i).HasMoreOfThis Then
                                    Continue For
                                Else
                                    Exit For
                                End If
                            Else
                                If (Now.Ticks - .DoubleClickTimer) > (dclcktime * 10000) Then
                                    .Clicked = 0
                                    Exit For
                                End If
                            End If

                        ElseIf .Controller.Clicks = 3 Then

                            If .Clicked < 3 Then
                                If CurrentController(i).HasMoreOfThis Then
                                    Continue For
                                Else
                                    Exit For
                                End If
                            Else

                                If (Now.Ticks - .DoubleClickTimer) > (dclcktime * 15000) Then
                                    .Clicked = 0
                                    If CurrentController(i).HasMoreOfThis Then
                                        Continue For
                                    Else
                                        Exit For
                                    End If
                                End If

                            End If

                        End If

                        ' Enough clicks arrived in time, so the count is reset for the next
                        ' sequence before firing below.
                        .Clicked = 0

                    End With

                End If

                Try

                    ' Runs the form's ProcessHotKeyEvent on its thread with the binding's profile
                    ' and command indexes and the direction. Exceptions from the handler are
                    ' swallowed so they cannot stop the polling loop.
                    f.Invoke(New ProcessHotKeyEvent(AddressOf f.ProcessHotKeyEvent), CurrentController(i).ProfileIndex, CurrentController(i).CommandIndex, direction, 1)

                Catch ex As Exception

                End Try

                ' Without HasMoreOfThis the scan stops at the first match, so later bindings are
                ' not visited and their modifier tracking is not updated by this event.
                If CurrentController(i).HasMoreOfThis Then
                    Continue For
                Else
                    Exit For
                End If

            ElseIf CurrentController(i).Controller.ControllerModifier = controller And CurrentController(i).Controller.ButtonModifier = button Then

                ' Any direction other than 1 clears the flag.
                If direction = 1 Then 'button down, set modifier status to True
                    CurrentController(i).Controller.ModifierPressed = True
                Else
                    CurrentController(i).Controller.ModifierPressed = False
                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Decides whether a binding may fire, given what else is held. With IgnoreModifiers, only the
    ''' modifier button matters: with none bound the binding passes, otherwise ModifierPressed
    ''' decides. Without it, any other held button or hat direction on the binding's device blocks
    ''' the binding, and after that a modifier device, if set, must be pressed.
    ''' </summary>
    Private Function CheckControllerModifier(ByVal index As Integer) As Boolean

        If CurrentController(index).Controller.IgnoreModifiers Then
            If CurrentController(index).Controller.ButtonModifier = 0 Then
                Return True
            Else
                If CurrentController(index).Controller.ModifierPressed Then
                    Return True
                Else
                    Return False
                End If
            End If
        End If

        Dim i As Integer = 0, b As Integer = 0
        ' Row for the binding's device, laid out as PollController fills it.
        Dim row As Integer = FindCacheRow(CurrentController(index).Controller.au)

        ' Walks slots 0 to 127 and then each hat block's eight slots, jumping over 128-129,
        ' 138-139, 148-149 and 158-159. Buttons map to number i+1 and hats to i, matching what
        ' PollController passes to ButtonInput: slot 4 is button 5 and slot 142 is hotkey 142.
        Do Until i >= 168

            If i < 128 Then
                b = i + 1
            Else
                b = i
            End If

            ' The binding's own button, and its modifier button when a modifier device is set, are
            ' skipped because they are expected to be held.
            If (CurrentController(index).Controller.Button = b) Then
                i += 1
                Continue Do
            ElseIf CurrentController(index).Controller.ControllerModifier > 0 AndAlso CurrentController(index).Controller.ButtonModifier = b Then
                i += 1
                Continue Do
            ElseIf ButtonStateCache(row).Button(i) = 1 Then
                Return False
            End If

            i += 1

            If i = 128 Then
                i = 130
            ElseIf i = 138 Then
                i = 140
            ElseIf i = 148 Then
                i = 150
            ElseIf i = 158 Then
                i = 160
            End If

        Loop

        ' With no modifier device the binding passes; otherwise the modifier must be down.
        If CurrentController(index).Controller.ControllerModifier = 0 Then
            Return True
        Else
            Return CurrentController(index).Controller.ModifierPressed
        End If
    End Function

    ''' <summary>
    ''' Linear search by device-number string. Returns -1 when no row has that device, which
    ''' includes the spare last row, whose Controller is never set.
    ''' </summary>
    Private Function FindCacheRow(ByVal deviceNumber As Integer) As Integer
        For r As Integer = 0 To ButtonStateCache.Count - 1
            If ButtonStateCache(r).Controller = CStr(deviceNumber) Then Return r
        Next
        Return -1
    End Function

End Class
