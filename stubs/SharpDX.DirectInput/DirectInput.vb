' Stands in for SharpDX.DirectInput (SharpDX 4.2.0): DirectInput game controllers. There is no
' device, or, when STUB_JOYSTICK_INPUT names a file, one virtual gamepad whose input is the lines
' appended to that file after Acquire: "button 3 down", "button 3 up" (buttons from 1),
' "pov 0 9000" (hat 0-3, hundredths of a degree, -1 centred).
Imports System.IO
Imports System.Text

Namespace SharpDX.DirectInput

    Public Enum DeviceType
        Joystick = 20
        Gamepad = 21
        Driving = 22
        Flight = 23
        FirstPerson = 24
        Supplemental = 28
    End Enum

    Public Enum DeviceEnumerationFlags
        AllDevices = 0
    End Enum

    ''' <summary>Byte offsets in the joystick state; button n (from 0) is Buttons0 + n.</summary>
    Public Enum JoystickOffset
        PointOfViewControllers0 = 32
        PointOfViewControllers1 = 36
        PointOfViewControllers2 = 40
        PointOfViewControllers3 = 44
        Buttons0 = 48
    End Enum

    Public Structure JoystickUpdate
        Public Property Offset As JoystickOffset
        ''' <summary>128 for a pressed button, 0 released; a hat's angle or -1.</summary>
        Public Property Value As Integer
    End Structure

    Public Class DeviceInstance
        Public Property InstanceGuid As Guid
        Public Property ProductName As String
    End Class

    Public Class DeviceProperties
        Public Property BufferSize As Integer
        ''' <summary>Zero-based controller number; the virtual gamepad is the first.</summary>
        Public ReadOnly Property JoystickId As Integer
    End Class

    Public Class DirectInput
        Implements IDisposable

        Friend Shared ReadOnly VirtualGamepad As New Guid("5a1b0c2d-0000-4000-8000-000000000001")

        ''' <summary>The virtual gamepad, when STUB_JOYSTICK_INPUT is set and the gamepads are asked for.</summary>
        Public Function GetDevices(type As DeviceType, flags As DeviceEnumerationFlags) As IList(Of DeviceInstance)
            Dim found As New List(Of DeviceInstance)
            If type = DeviceType.Gamepad AndAlso Joystick.InputFile <> "" Then
                found.Add(New DeviceInstance With {.InstanceGuid = VirtualGamepad, .ProductName = "Virtual Gamepad"})
            End If
            Return found
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class Joystick
        Implements IDisposable

        Friend Shared ReadOnly Property InputFile As String
            Get
                Return Environment.GetEnvironmentVariable("STUB_JOYSTICK_INPUT")
            End Get
        End Property

        Public ReadOnly Property Properties As New DeviceProperties
        Private Acquired As Boolean
        ' Where the unread part of the input file starts.
        Private Position As Long

        Public Sub New(directInput As DirectInput, instanceGuid As Guid)
            If instanceGuid <> DirectInput.VirtualGamepad OrElse InputFile = "" Then Throw New ArgumentException("Device not found: " & instanceGuid.ToString())
        End Sub

        ''' <summary>Input from now on is buffered; what the file held before is not.</summary>
        Public Sub Acquire()
            If Acquired Then Exit Sub
            Position = If(File.Exists(InputFile), New FileInfo(InputFile).Length, 0)
            Acquired = True
        End Sub

        Public Sub Unacquire()
            Acquired = False
        End Sub

        ''' <summary>Nothing to poll: the file is read by GetBufferedData.</summary>
        Public Sub Poll()
        End Sub

        ''' <summary>The updates of the complete lines appended since the last call, in order, of which the first BufferSize are kept (on overflow the rest is lost).</summary>
        Public Function GetBufferedData() As JoystickUpdate()
            If Not Acquired Then Throw New InvalidOperationException("Device not acquired")
            Dim updates As New List(Of JoystickUpdate)
            If Not File.Exists(InputFile) Then Return updates.ToArray()
            Dim bytes() As Byte
            Using stream As New FileStream(InputFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete)
                ' A file written anew starts again from its beginning.
                If stream.Length < Position Then Position = 0
                stream.Position = Position
                ReDim bytes(CInt(stream.Length - Position) - 1)
                stream.Read(bytes, 0, bytes.Length)
            End Using
            Dim complete = Array.LastIndexOf(bytes, CByte(10)) + 1
            Position += complete
            For Each line In Encoding.UTF8.GetString(bytes, 0, complete).Split(ChrW(10))
                Dim words = line.Trim().ToLowerInvariant().Split({" "c, ChrW(9)}, StringSplitOptions.RemoveEmptyEntries)
                Dim number, value As Integer
                If words.Length <> 3 OrElse Not Integer.TryParse(words(1), number) Then Continue For
                If words(0) = "button" AndAlso number >= 1 AndAlso number <= 128 AndAlso (words(2) = "down" OrElse words(2) = "up") Then
                    updates.Add(New JoystickUpdate With {.Offset = JoystickOffset.Buttons0 + number - 1, .Value = If(words(2) = "down", 128, 0)})
                ElseIf words(0) = "pov" AndAlso number >= 0 AndAlso number <= 3 AndAlso Integer.TryParse(words(2), value) Then
                    updates.Add(New JoystickUpdate With {.Offset = JoystickOffset.PointOfViewControllers0 + 4 * number, .Value = value})
                End If
            Next
            If updates.Count > Properties.BufferSize Then updates.RemoveRange(Properties.BufferSize, updates.Count - Properties.BufferSize)
            Return updates.ToArray()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Acquired = False
        End Sub
    End Class

End Namespace
