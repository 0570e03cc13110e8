''' <summary>
''' Stands for the program's APIClass: the members vmCommand calls late-bound, recording what arrives.
''' </summary>
Public Class FakeHost
    ''' <summary>
    ''' Records SetVariable, AddLogEntry and ExecuteMacro calls in arrival order, so a test can
    ''' check both what vmCommand forwards and the sequence it forwards them in.
    ''' </summary>
    Public Log As New List(Of String)
    Public Key As KeyboardAction

    Public Function GetVariable(name As String, GUIDP As String) As String
        Return name & " in " & GUIDP
    End Function
    Public Function SetVariable(name As String, value As String, GUIDP As String) As Boolean
        ' Value and GUID are joined without a separator, so the expected "speed=5" shows that an
        ' omitted GUID arrives here as empty.
        Log.Add(name & "=" & value & GUIDP)
        Return True
    End Function
    Public Function AddLogEntry(text As String, color As Color, ID As String, sign As String, statusText As String) As Boolean
        ' Every argument is logged, so "hello|Red|plug|P|" reveals the sign and status text
        ' vmCommand fills in when the caller passes only three arguments.
        Log.Add(text & "|" & color.Name & "|" & ID & "|" & sign & "|" & statusText)
        Return True
    End Function
    Public Function GetProfiles() As List(Of vmProfile)
        Return New List(Of vmProfile) From {New vmProfile With {.ProfileName = "Game", .GUID = "p1"}}
    End Function
    Public Function ExecuteMacro(ProfileMacroGUID As String) As Boolean
        Log.Add("run " & ProfileMacroGUID)
        Return True
    End Function
    Public Function GetActiveProfileGUID() As String
        Return "p1"
    End Function
    Public Function CommandExists(CommandName As String) As String
        ' Returns an empty string for any name other than "fire", unlike the Nothing that
        ' vmCommand returns when no host is registered.
        Return If(CommandName = "fire", "p1/m1", "")
    End Function
    Public Function GetDataDirectory() As String
        Return "/data"
    End Function
    ''' <summary>
    ''' Takes Object because the call arrives late-bound, and the value is kept in Key for the test
    ''' to inspect.
    ''' </summary>
    Public Sub KeyboardActionAPI(KeyboardAction As Object)
        Key = KeyboardAction
    End Sub
End Class

Public Class vmCommandTests

    <Fact>
    Public Sub CallsReachTheRegisteredHost()
        Dim host As New FakeHost
        ' Registration is shared state, so each test registers its own host rather than relying on
        ' the order tests run in.
        Assert.True(vmCommand.zRegistervmclass(host))
        Assert.Equal("speed in p1", vmCommand.GetVariable("speed", "p1"))
        Assert.True(vmCommand.SetVariable("speed", "5"))
        Assert.True(vmCommand.AddLogEntry("hello", Color.Red, "plug"))
        Assert.True(vmCommand.ExecuteMacro("p1/m1"))
        Assert.Equal(New String() {"speed=5", "hello|Red|plug|P|", "run p1/m1"}, host.Log)
        Assert.Equal("Game", vmCommand.GetProfiles()(0).ProfileName)
        Assert.Equal("p1", vmCommand.GetActiveProfileGUID())
        Assert.Equal("p1/m1", vmCommand.CommandExists("fire"))
        Assert.Equal("/data", vmCommand.GetDataDirectory())
        vmCommand.SendKey(New KeyboardAction With {.Key = Keys.F5, .lCTRL = True, .ClickDownUp = 1, .ClickDuration = 50})
        Assert.Equal(Keys.F5, host.Key.Key)
        Assert.True(host.Key.lCTRL)
        Assert.Equal(50, host.Key.ClickDuration)
    End Sub

    <Fact>
    Public Sub WithoutHostCallsReturnFallbacks()
        Dim host As New FakeHost
        vmCommand.zRegistervmclass(host)
        ' Passing Nothing unregisters the host, which puts every call below on its fallback path.
        vmCommand.zRegistervmclass(Nothing)
        Assert.Equal("ERR!", vmCommand.GetVariable("speed"))
        Assert.False(vmCommand.SetVariable("speed", "5"))
        Assert.False(vmCommand.AddLogEntry("hello", Color.Red, "plug"))
        Assert.Null(vmCommand.GetProfiles())
        Assert.False(vmCommand.ExecuteMacro("p1/m1"))
        Assert.Equal("No Profile", vmCommand.GetActiveProfileGUID())
        Assert.Null(vmCommand.CommandExists("fire"))
        Assert.Null(vmCommand.GetDataDirectory())
        vmCommand.SendKey(New KeyboardAction With {.Key = Keys.F5})
        ' An empty log shows that none of the calls above reached the host registered first.
        Assert.Empty(host.Log)
        Assert.Equal(Keys.None, host.Key.Key)
    End Sub
End Class
