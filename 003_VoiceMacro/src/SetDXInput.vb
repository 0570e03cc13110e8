' Lets the user bind a DirectInput controller button, an optional modifier button and trigger
' options to the Main.Controller in the Controller field. Each Assign click disables the other
' buttons and calls GetButton. GetButton opens every attached game device and polls them in a loop
' that keeps pumping window messages, returning the latest button or hat input once 0.2 s have
' passed since the first one. While that loop runs, a second click on the same button or closing
' the form sets abortpoll, which the loop checks after each poll to release the devices and stop.
' Radio buttons and the checkbox write their choice straight into Controller, and OK closes the
' dialog only for a consistent pairing.
Imports SharpDX.DirectInput

Public Class SetDXInput
    ''' <summary>
    ''' Every handler below reads and writes this value directly; au and ControllerModifier hold
    ''' 1-based device numbers, with 0 read as "no controller".
    ''' </summary>
    Public Controller As Main.Controller
    ''' <summary>
    ''' Result of one GetButton call; a default value (Controller Nothing, Button 0) means no input
    ''' was captured.
    ''' </summary>
    Private Structure ControllerButton
        Dim Controller As String
        Dim Button As Short
        ''' <summary>
        ''' VB string comparison treats Nothing and "" as equal, so comparing a default value
        ''' against Nothing yields True, which the assign handlers rely on.
        ''' </summary>
        Public Shared Operator =(c1 As ControllerButton, c2 As ControllerButton) As Boolean
            If c1.Controller <> c2.Controller Then Return False
            If c1.Button <> c2.Button Then Return False
            Return True
        End Operator
        Public Shared Operator <>(c1 As ControllerButton, c2 As ControllerButton) As Boolean
            If c1.Controller <> c2.Controller Then Return True
            If c1.Button <> c2.Button Then Return True
            Return False
        End Operator
    End Structure
    ''' <summary>
    ''' One opened device; DeviceNumber is the number stored into Controller and shown in the
    ''' labels.
    ''' </summary>
    Private Structure MyJoystick
        Dim DeviceNumber As Integer
        Dim Joystick As Joystick
        Dim Name As String
        Dim DeviceGuid As Guid
    End Structure
    ''' <summary>
    ''' Shared between the Abort clicks, FormClosing and the polling loop in GetButton, which runs
    ''' inside the click handler but sees changes because it calls Application.DoEvents; the assign
    ''' handlers clear it after an aborted poll.
    ''' </summary>
    Private abortpoll As Boolean = False

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' btnOk has no DialogResult, so only this handler closes the form. The dialog refuses a
        ' modifier without a button, and a modifier identical to the button (same controller and
        ' same button code).
        If (Controller.au = 0 And Controller.ControllerModifier > 0) Or (Controller.au > 0 And Controller.au = Controller.ControllerModifier And (Controller.Button > 0 And Controller.Button = Controller.ButtonModifier)) Then
            ' Refused: the dialog stays open.
        Else
            ' Example: button on controller 1, button 5 with modifier controller 1, button 5 is
            ' refused, while a modifier on controller 2, button 5 passes.
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub SetDXInput_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing while a poll runs happens inside GetButton's DoEvents, so raising the flag lets
        ' that loop release the devices and return.
        If btnAssignButton.Text = "Abort" Or btnAssignModifier.Text = "Abort" Then abortpoll = True
    End Sub

    Private Sub SetDXInput_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Copies Controller into the controls; setting a radio button or the checkbox raises its
        ' CheckedChanged handler, which writes the same value back.
        If Controller <> Nothing Then
            lblButton.Text = "Controller " & Controller.au & " > " & GetButtonDesc(Controller.Button, False)
            If Controller.ControllerModifier > 0 Then lblModifier.Text = "Controller " & Controller.ControllerModifier & " > " & GetButtonDesc(Controller.ButtonModifier, False) Else lblModifier.Text = "None"
            ' OnBtnAction and Clicks values outside 1-2 and 1-3 leave every radio button in that
            ' group unchecked.
            If Controller.OnBtnAction = 1 Then rbKeyDown.Checked = True Else If Controller.OnBtnAction = 2 Then rbKeyUp.Checked = True
            If Controller.Clicks = 1 Then rbSingleClick.Checked = True Else If Controller.Clicks = 2 Then rbDoubleClick.Checked = True Else If Controller.Clicks = 3 Then rbTrippleClick.Checked = True
            cbIgnoreModifiers.Checked = Controller.IgnoreModifiers
        Else
            lblButton.Text = "None"
            lblModifier.Text = "None"
            rbKeyDown.Checked = True
            cbIgnoreModifiers.Checked = True
            ' Defaults for a new binding: key down, single click, modifiers ignored.
            Controller.OnBtnAction = 1
            Controller.Clicks = 1
            Controller.IgnoreModifiers = True
        End If
    End Sub

    Private Sub btnAssignButton_Click(sender As Object, e As EventArgs) Handles btnAssignButton.Click
        ' While polling, this button reads "Abort"; its second click arrives through DoEvents
        ' inside GetButton and only raises the flag, leaving the first call to finish.
        If btnAssignButton.Text = "Abort" Then abortpoll = True : Exit Sub

        btnAssignButton.Text = "Abort"
        lblButton.Text = "Click any button or move DPad/HAT!"
        ' The other buttons are disabled so no second poll, OK, Remove or Clear All can run while
        ' GetButton pumps messages.
        btnAssignModifier.Enabled = False
        btnRemove.Enabled = False
        btnOk.Enabled = False
        btnClearAll.Enabled = False
        ' Blocks until input, abort, no device or error, writing live progress into lblButton
        ' meanwhile.
        Dim cbtn As ControllerButton = GetButton(lblButton)
        ' Nothing with abortpoll set means the user aborted: clear the flag and keep the old
        ' assignment. Nothing without it means no device; a polling error shows its cause and sets the flag.
        If cbtn = Nothing And abortpoll Then abortpoll = False Else If cbtn = Nothing Then NoController() : ResetUI() : Exit Sub Else Controller.au = cbtn.Controller : Controller.Button = cbtn.Button
        ' Rebuilt from Controller because GetButton overwrote the label with the prompt or a
        ' partial detection, even when the old assignment was kept.
        If Controller.au = 0 Then lblButton.Text = "None" Else lblButton.Text = "Controller " & Controller.au & " > " & GetButtonDesc(Controller.Button, False)
        ResetUI()
    End Sub

    Private Sub btnAssignModifier_Click(sender As Object, e As EventArgs) Handles btnAssignModifier.Click
        If btnAssignModifier.Text = "Abort" Then abortpoll = True : Exit Sub

        btnAssignModifier.Text = "Abort"
        lblModifier.Text = "Click any button or move DPad/HAT!"
        btnAssignButton.Enabled = False
        btnRemove.Enabled = False
        btnOk.Enabled = False
        btnClearAll.Enabled = False
        Dim cbtn As ControllerButton = GetButton(lblModifier)
        ' Same three outcomes as the button assignment, but the result goes into the modifier
        ' fields.
        If cbtn = Nothing And abortpoll Then abortpoll = False Else If cbtn = Nothing Then NoController() : ResetUI() : Exit Sub Else Controller.ControllerModifier = cbtn.Controller : Controller.ButtonModifier = cbtn.Button
        If Controller.ControllerModifier = 0 Then lblModifier.Text = "None" Else lblModifier.Text = "Controller " & Controller.ControllerModifier & " > " & GetButtonDesc(Controller.ButtonModifier, False)
        ResetUI()
    End Sub
    ''' <summary>
    ''' Restores the idle state; every path out of both assign handlers goes through here.
    ''' </summary>
    Private Sub ResetUI()
        btnAssignButton.Text = "Assign"
        btnAssignButton.Enabled = True
        btnAssignModifier.Text = "Assign"
        btnAssignModifier.Enabled = True
        btnRemove.Enabled = True
        btnOk.Enabled = True
        btnClearAll.Enabled = True
    End Sub
    ''' <summary>
    ''' Clears only the modifier; a ControllerModifier of 0 is what Shown and the OK check read as
    ''' "none".
    ''' </summary>
    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        lblModifier.Text = "None"
        Controller.ControllerModifier = 0
        Controller.ButtonModifier = 0
    End Sub

    Private Sub NoController()
        MsgBox("No controller found! Plugin a controller first.", Title:="VoiceMacro error - No controller found")
    End Sub

    ''' <summary>
    ''' Enumerates six DirectInput device classes, acquires each device, then polls them round-robin
    ''' until input settles or the poll is aborted. It returns the captured ControllerButton, or
    ''' Nothing when no device exists, the user aborts, or polling throws.
    ''' </summary>
    Private Function GetButton(ByRef targetLabel As Label) As ControllerButton
        Dim joysticks As New List(Of MyJoystick)
        Dim ds As New ControllerButton
        Dim directInput As New DirectInput()
        ' The six enumeration loops below are identical except for the DeviceType; each adds to
        ' the same list, so devices keep their enumeration order.
        For Each devInstance As DeviceInstance In directInput.GetDevices(DeviceType.Gamepad, DeviceEnumerationFlags.AllDevices)
            ' Instantiate the joystick
            If devInstance.InstanceGuid <> Guid.Empty Then
                Dim JoystickX As New MyJoystick
                JoystickX.Joystick = New Joystick(directInput, devInstance.InstanceGuid)
                ' DirectInput refuses a buffer size change on an acquired device, so it is set
                ' before Acquire; GetBufferedData reads from this 128-entry buffer.
                JoystickX.Joystick.Properties.BufferSize = 128
                JoystickX.Name = devInstance.ProductName
                JoystickX.DeviceGuid = devInstance.InstanceGuid
                ' JoystickId is zero-based; adding 1 keeps 0 free to mean "no controller".
                JoystickX.DeviceNumber = JoystickX.Joystick.Properties.JoystickId + 1
                joysticks.Add(JoystickX)
                ' Acquire the joystick
                joysticks(joysticks.Count - 1).Joystick.Acquire()
            End If
        Next
        For Each devInstance As DeviceInstance In directInput.GetDevices(DeviceType.Joystick, DeviceEnumerationFlags.AllDevices)
            ' Instantiate the joystick
            If devInstance.InstanceGuid <> Guid.Empty Then
                Dim JoystickX As New MyJoystick
                JoystickX.Joystick = New Joystick(directInput, devInstance.InstanceGuid)
                JoystickX.Joystick.Properties.BufferSize = 128
                JoystickX.Name = devInstance.ProductName
                JoystickX.DeviceGuid = devInstance.InstanceGuid
                JoystickX.DeviceNumber = JoystickX.Joystick.Properties.JoystickId + 1
                joysticks.Add(JoystickX)
                ' Acquire the joystick
                joysticks(joysticks.Count - 1).Joystick.Acquire()
            End If
        Next
        For Each devInstance As DeviceInstance In directInput.GetDevices(DeviceType.Flight, DeviceEnumerationFlags.AllDevices)
            ' Instantiate the joystick
            If devInstance.InstanceGuid <> Guid.Empty Then
                Dim JoystickX As New MyJoystick
                JoystickX.Joystick = New Joystick(directInput, devInstance.InstanceGuid)
                JoystickX.Joystick.Properties.BufferSize = 128
                JoystickX.Name = devInstance.ProductName
                JoystickX.DeviceGuid = devInstance.InstanceGuid
                JoystickX.DeviceNumber = JoystickX.Joystick.Properties.JoystickId + 1
                joysticks.Add(JoystickX)
                ' Acquire the joystick
                joysticks(joysticks.Count - 1).Joystick.Acquire()
            End If
        Next
        For Each devInstance As DeviceInstance In directInput.GetDevices(DeviceType.FirstPerson, DeviceEnumerationFlags.AllDevices)
            ' Instantiate the joystick
            If devInstance.InstanceGuid <> Guid.Empty Then
                Dim JoystickX As New MyJoystick
                JoystickX.Joystick = New Joystick(directInput, devInstance.InstanceGuid)
                JoystickX.Joystick.Properties.BufferSize = 128
                JoystickX.Name = devInstance.ProductName
                JoystickX.DeviceGuid = devInstance.InstanceGuid
                JoystickX.DeviceNumber = JoystickX.Joystick.Properties.JoystickId + 1
                joysticks.Add(JoystickX)
                ' Acquire the joystick
                joysticks(joysticks.Count - 1).Joystick.Acquire()
            End If
        Next
        For Each devInstance As DeviceInstance In directInput.GetDevices(DeviceType.Driving, DeviceEnumerationFlags.AllDevices)
            ' Instantiate the joystick
            If devInstance.InstanceGuid <> Guid.Empty Then
                Dim JoystickX As New MyJoystick
                JoystickX.Joystick = New Joystick(directInput, devInstance.InstanceGuid)
                JoystickX.Joystick.Properties.BufferSize = 128
                JoystickX.Name = devInstance.ProductName
                JoystickX.DeviceGuid = devInstance.InstanceGuid
                JoystickX.DeviceNumber = JoystickX.Joystick.Properties.JoystickId + 1
                joysticks.Add(JoystickX)
                ' Acquire the joystick
                joysticks(joysticks.Count - 1).Joystick.Acquire()
            End If
        Next
        For Each devInstance As DeviceInstance In directInput.GetDevices(DeviceType.Supplemental, DeviceEnumerationFlags.AllDevices)
            ' Instantiate the joystick
            If devInstance.InstanceGuid <> Guid.Empty Then
                Dim JoystickX As New MyJoystick
                JoystickX.Joystick = New Joystick(directInput, devInstance.InstanceGuid)
                JoystickX.Joystick.Properties.BufferSize = 128
                JoystickX.Name = devInstance.ProductName
                JoystickX.DeviceGuid = devInstance.InstanceGuid
                JoystickX.DeviceNumber = JoystickX.Joystick.Properties.JoystickId + 1
                joysticks.Add(JoystickX)
                ' Acquire the joystick
                joysticks(joysticks.Count - 1).Joystick.Acquire()
            End If
        Next

        ' No devices leaves abortpoll False, which the caller reads as "no controller found".
        If joysticks.Count = 0 Then directInput.Dispose() : Return Nothing
        ' p is the tick of the first accepted input, 0 until then; start marks when polling began.
        Dim p As Long = 0
        Dim start As Long = Now.Ticks
        Try
            While True
                For Each j In joysticks
                    ' DateTime ticks are 100 ns, so 2,000,000 ticks is 0.2 s; this check ends the
                    ' wait even when no further events arrive after the first input.
                    If p > 0 AndAlso Now.Ticks - p > 2000000 Then
                        For Each jx In joysticks
                            jx.Joystick.Unacquire()
                            jx.Joystick.Dispose()
                        Next
                        Return ds
                    End If
                    ' Lets Abort clicks and FormClosing run so abortpoll can change during the
                    ' loop.
                    Application.DoEvents()
                    ' Poll events from joystick
                    j.Joystick.Poll()
                    ' Devices are released before returning; directInput is disposed by Finally.
                    If abortpoll Then
                        For Each jx In joysticks
                            jx.Joystick.Unacquire()
                            jx.Joystick.Dispose()
                        Next
                        Return Nothing
                    End If
                    ' Sleeps 10 ms per device per pass, so three devices take about 30 ms per
                    ' pass.
                    Threading.Thread.Sleep(10)
                    ' Get the state of the joystick
                    Dim datas As JoystickUpdate() = j.Joystick.GetBufferedData()
                    ' Within 0.2 s of the first input every later event overwrites ds, so the last
                    ' input in that window is the one returned.
                    For Each [state] In datas
                        ' Events read in the first 4,000,000 ticks (0.4 s) are dropped, and since
                        ' GetBufferedData already removed them, they are lost.
                        If Now.Ticks - start < 4000000 Then Exit For
                        ' Offsets 48 to 175 are the 128 button slots, numbered 1 to 128: offset 52
                        ' gives button 5; releases count as well as presses since Value is not
                        ' checked.
                        If [state].Offset > 47 And [state].Offset < 176 Then
                            ds.Button = [state].Offset - 47
                            ds.Controller = j.DeviceNumber
                            targetLabel.Text = "Controller " & ds.Controller & " > " & GetButtonDesc(ds.Button, False)
                            If p = 0 Then
                                p = Now.Ticks
                            ElseIf Now.Ticks - p > 2000000 Then
                                For Each jx In joysticks
                                    jx.Joystick.Unacquire()
                                    jx.Joystick.Dispose()
                                Next
                                Return ds
                            End If
                        ElseIf [state].Offset > 31 And [state].Offset < 45 And [state].Value > -1 Then
                            ds.Button = 0
                            ds.Controller = j.DeviceNumber
                            ' Hats get bases 130, 140, 150 and 160, above the button range 1-128
                            ' so the codes never collide.
                            Select Case [state].Offset
                                Case 32
                                    ds.Button = 130
                                Case 36
                                    ds.Button = 140
                                Case 40
                                    ds.Button = 150
                                Case 44
                                    ds.Button = 160
                            End Select
                            ' Each 45° step adds one: offset 40 at 27000 gives 150 + 6 = 156; any
                            ' other angle keeps the base code.
                            Select Case [state].Value
                                Case 0
                                    ds.Button += 0
                                Case 4500
                                    ds.Button += 1
                                Case 9000
                                    ds.Button += 2
                                Case 13500
                                    ds.Button += 3
                                Case 18000
                                    ds.Button += 4
                                Case 22500
                                    ds.Button += 5
                                Case 27000
                                    ds.Button += 6
                                Case 31500
                                    ds.Button += 7
                            End Select
                            targetLabel.Text = "Controller " & ds.Controller & " > " & GetButtonDesc(ds.Button, False)
                            If p = 0 Then
                                p = Now.Ticks
                            ElseIf Now.Ticks - p > 2000000 Then
                                For Each jx In joysticks
                                    jx.Joystick.Unacquire()
                                    jx.Joystick.Dispose()
                                Next
                                Return ds
                            End If
                        End If
                    Next
                Next
            End While
        Catch ex As Exception
            ' Setting abortpoll makes the caller keep the old assignment instead of showing the
            ' no-controller message.
            MsgBox(ex.Message, Title:="VoiceMacro error - Controller polling failed")
            abortpoll = True
            For Each jx In joysticks
                jx.Joystick.Unacquire()
                jx.Joystick.Dispose()
            Next
        Finally
            ' Runs after every return inside Try too, so directInput is disposed after the devices
            ' it created.
            directInput.Dispose()
        End Try
        ' Reached only after an exception; abortpoll is then set, so the caller keeps the old
        ' assignment.
        Return Nothing
    End Function

    Private Sub rbKeyDownUp_CheckedChanged(sender As Object, e As EventArgs) Handles rbKeyDown.CheckedChanged, rbKeyUp.CheckedChanged
        ' Both buttons raise this on every change, including the one being unchecked; the handler
        ' reads the current state rather than the sender.
        If rbKeyDown.Checked Then Controller.OnBtnAction = 1 Else If rbKeyUp.Checked Then Controller.OnBtnAction = 2
    End Sub

    Private Sub rbxClick_CheckedChanged(sender As Object, e As EventArgs) Handles rbSingleClick.CheckedChanged, rbDoubleClick.CheckedChanged, rbTrippleClick.CheckedChanged
        ' Same pattern as the key down/up group; with none checked, Clicks keeps its value.
        If rbSingleClick.Checked Then Controller.Clicks = 1 Else If rbDoubleClick.Checked Then Controller.Clicks = 2 Else If rbTrippleClick.Checked Then Controller.Clicks = 3
    End Sub


    Private Sub cbIgnoreModifiers_CheckedChanged(sender As Object, e As EventArgs) Handles cbIgnoreModifiers.CheckedChanged
        ' Written on every toggle, including the one Shown triggers when it loads the value.
        Controller.IgnoreModifiers = cbIgnoreModifiers.Checked
    End Sub


    ''' <summary>
    ''' Resets the binding and its options; the controls changed here raise their CheckedChanged
    ''' handlers, which write the matching values into Controller, while the button fields are
    ''' zeroed directly.
    ''' </summary>
    Private Sub btnClearAll_Click(sender As Object, e As EventArgs) Handles btnClearAll.Click
        lblButton.Text = "None"
        lblModifier.Text = "None"
        rbKeyDown.Checked = True
        rbSingleClick.Checked = True
        cbIgnoreModifiers.Checked = False
        Controller.au = 0
        Controller.Button = 0
        Controller.ControllerModifier = 0
        Controller.ButtonModifier = 0
        tlpExecuteOnButton.Enabled = True
    End Sub
End Class
