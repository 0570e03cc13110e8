' Gives plugins access to the main program: each method wraps a method of Main in a matching
' delegate and passes it, with its arguments, to f.Invoke, then returns or translates the result.
' f must be set before any of these methods is called. GetVariable and SetVariable also translate
' empty values on the way out and in.
Imports vmAPI
Imports System.Collections.Generic
Imports System.Drawing
Public Class APIClass
    Public f As Main

    Public Delegate Function CommandExistsEvent(ByVal CommandName As String) As String
    Public Delegate Function ExecuteMacroEvent(ByRef ProfileGUID As String, ByRef CommandGUID As String) As Boolean
    Public Delegate Function GetActiveProfileGUIDEvent() As String
    Public Delegate Function GetDataDirectoryEvent() As String
    Public Delegate Function GetProfilesEvent() As List(Of vmProfile)
    Public Delegate Function GetVariableEvent(ByVal VariableName As String, ByVal GUIDP As String) As String
    Public Delegate Sub SetVariableEvent(ByVal name As String, ByVal value As String, ByVal GUIDP As String)
    Public Delegate Sub WriteToLogEvent(ByVal text As String, ByVal color As Color, ByVal tag As String, ByVal sign As String, ByVal statusText As String)

    Public Function GetVariable(ByVal VariableName As String, Optional ByVal GUIDP As String = "") As String
        'function makes it easier to read in plugin.vb
        'to get Main object use: Dim GVE As APIClass.GetVariableEvent = AddressOf Main.GetVariable
        Dim s As String = f.Invoke(New GetVariableEvent(AddressOf Main.GetVariable), VariableName, GUIDP)
        ' An empty result becomes "ERR!", while a value of two quote characters becomes a real
        ' empty string. So Main returning "" gives "ERR!", and Main returning "" in quotes gives
        ' "".
        If s = "" Then s = "ERR!"
        If s = """""" Then s = ""
        Return s
    End Function

    Public Shadows Function SetVariable(ByVal name As String, ByVal value As String, Optional ByVal GUIDP As String = "") As Boolean
        'to get Main object use: Dim SVE As APIClass.SetVariableEvent = AddressOf Main.SetVariables
        If value = "" Then value = ChrW(0)
        ' Any exception raised through the invoke is turned into a False result instead of
        ' reaching the plugin.
        Try
            f.Invoke(New SetVariableEvent(AddressOf Main.SetVariables), name, value, GUIDP)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Public Function AddLogEntry(ByVal text As String, ByVal color As Color, ID As String, sign As String, statusText As String) As Boolean
        Try
            ' The plugin's ID is prefixed to form the tag, so an ID of "X" is logged with the tag
            ' "FromPlugin:X".
            f.Invoke(New WriteToLogEvent(AddressOf Main.WriteToLog), text, color, "FromPlugin:" & ID, sign, statusText)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Public Function GetProfiles() As List(Of vmProfile)
        Return f.Invoke(New GetProfilesEvent(AddressOf Main.GetProfiles))
    End Function


    Public Function ExecuteMacro(ByRef ProfileMacroGUID As String) As Boolean
        ' Expects "profileGUID/commandGUID". For "A/B", S(0) is "A" and S(1) is "B". A string with
        ' no slash gives one part and returns False without invoking anything, and parts after a
        ' second slash are ignored.
        Dim S() As String = ProfileMacroGUID.Split("/"c)
        If S.Count < 2 Then Return False
        Return f.Invoke(New ExecuteMacroEvent(AddressOf Main.ExecuteMacro), S(0), S(1))
    End Function


    Public Function GetActiveProfileGUID() As String
        Return f.Invoke(New GetActiveProfileGUIDEvent(AddressOf Main.GetActiveProfileGUID))
    End Function
    Public Function CommandExists(ByVal CommandName As String) As String
        'to get Main object use: Dim CE As APIClass.CommandExistsEvent = AddressOf Main.CommandExists
        Return f.Invoke(New CommandExistsEvent(AddressOf Main.CommandExists), CommandName)
    End Function
    Public Function GetDataDirectory() As String
        Return f.Invoke(New GetDataDirectoryEvent(AddressOf Main.GetDataDirectory))
    End Function

    Public Sub KeyboardActionAPI(ByVal KeyboardAction As Object)
        Try
            ' KeyboardAction is typed as Object, so each member is looked up by name at run time.
            ' A missing member or any later failure is swallowed silently.
            Dim Action As New Main.KeyboardAction With {
               .Key = KeyboardAction.Key,
               .ClickDownUp = KeyboardAction.ClickDownUp,
               .lShift = KeyboardAction.lShift,
              .rShift = KeyboardAction.rShift,
              .Alt = KeyboardAction.Alt,
              .rCTRL = KeyboardAction.rCTRL,
              .lCTRL = KeyboardAction.lCTRL,
              .LWin = KeyboardAction.LWin,
              .RWin = KeyboardAction.RWin,
              .ALTGR = KeyboardAction.ALTGR,
              .ClickDuration = KeyboardAction.ClickDuration
              }
            ' Only the copied Main.KeyboardAction is passed on, never the plugin's own object.
            Modules.KeyboardAction(Action)
        Catch ex As Exception

        End Try
    End Sub


    'We can add some more in access to Main here

End Class
