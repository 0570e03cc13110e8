''' <summary>
''' Example plugin. VoiceMacro creates it from its Plugins folder, calls Init after loading,
''' ProfileSwitched on each profile change, ReceiveParams for each "Send to plugin" action and
''' Dispose on closing. It talks back to VoiceMacro through vmCommand.
''' </summary>
Public Class ExamplePlugin
    Implements vmInterface

    Public ReadOnly Property DisplayName() As String Implements vmInterface.DisplayName
        Get
            Return "Example plugin"
        End Get
    End Property

    Public ReadOnly Property Description() As String Implements vmInterface.Description
        Get
            Return "Param1: setvar (Param2 name, Param3 value), execute (Param2 ProfileGUID/MacroGUID), key (Param2 key name, e.g. F5) or profiles."
        End Get
    End Property

    Public ReadOnly Property ID() As String Implements vmInterface.ID
        Get
            Return "82e5775f-0961-4a91-8e41-c0e77d9039cb"
        End Get
    End Property

    Public Sub Init() Implements vmInterface.Init
        Log("Example plugin loaded, active profile " & vmCommand.GetActiveProfileGUID())
    End Sub

    ''' <summary>
    ''' Without Synchron this runs on its own thread; vmCommand hands each call to VoiceMacro's
    ''' window thread.
    ''' </summary>
    Public Sub ReceiveParams(ByVal Param1 As String, ByVal Param2 As String, ByVal Param3 As String, ByVal Synchron As Boolean) Implements vmInterface.ReceiveParams
        Select Case LCase(Param1)
            Case "setvar"
                vmCommand.SetVariable(Param2, Param3)
                Log(Param2 & " = " & vmCommand.GetVariable(Param2))
            Case "execute"
                Log("Execute " & Param2 & ": " & vmCommand.ExecuteMacro(Param2))
            Case "key"
                Dim k As Keys
                If [Enum].TryParse(Param2, True, k) Then
                    vmCommand.SendKey(New KeyboardAction With {.Key = k, .ClickDuration = 50})
                    Log("Sent key " & k.ToString)
                Else
                    Log("No such key: " & Param2)
                End If
            Case "profiles"
                For Each p As vmProfile In vmCommand.GetProfiles()
                    Log("Profile " & p.ProfileName & " " & p.GUID)
                Next
            Case Else
                Log("Unknown command: " & Param1)
        End Select
    End Sub

    Public Sub ProfileSwitched(ByVal ProfileGUID As String, ByVal ProfileName As String) Implements vmInterface.ProfileSwitched
        Log("Profile switched to " & ProfileName & " " & ProfileGUID)
    End Sub

    Public Sub Dispose() Implements vmInterface.Dispose
        ' Nothing to release.
    End Sub

    Private Sub Log(ByVal text As String)
        vmCommand.AddLogEntry(text, Color.DarkBlue, ID)
    End Sub
End Class
