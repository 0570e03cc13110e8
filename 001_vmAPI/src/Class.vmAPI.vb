' Gives plugins static access to a host object registered at runtime. zRegistervmclass stores that
' object in the shared APIClass field, and each other method forwards its arguments to a member of
' the same name on it through late binding; SendKey is the exception and calls KeyboardActionAPI
' instead. Until an object is registered, each method returns a fixed fallback value instead of
' calling through. vmProfile and Commands hold the profile data that GetProfiles returns.
Imports System.Drawing

Public Class vmCommand
    ''' <summary>
    ''' Shared by every caller in the process, and overwritten by each zRegistervmclass call, so the
    ''' last registration wins.
    ''' </summary>
    Public Shared APIClass As Object
    ''' <summary>
    ''' Always returns True, boxed as Object. Passing Nothing is accepted and sends every wrapper
    ''' back to its fallback path.
    ''' </summary>
    Public Shared Function zRegistervmclass(ByVal _APIClass As Object) As Object
        APIClass = _APIClass
        Return True
    End Function

    Public Shared Function GetVariable(ByVal name As String, Optional ByVal GUIDP As String = "") As String
        ' Returns the literal "ERR!" instead of throwing. Once registered, the late-bound result
        ' is converted to String at runtime.
        If APIClass Is Nothing Then Return "ERR!"
        Return APIClass.GetVariable(name, GUIDP)
    End Function

    Public Shared Function SetVariable(ByVal name As String, ByVal value As String, Optional ByVal GUIDP As String = "") As Boolean
        If APIClass Is Nothing Then Return False
        Return APIClass.SetVariable(name, value, GUIDP)
    End Function

    Public Shared Function AddLogEntry(ByVal text As String, ByVal color As Color, ByVal ID As String, Optional ByVal sign As String = "P", Optional ByVal statusText As String = "") As Boolean
        If APIClass Is Nothing Then Return False
        Return APIClass.AddLogEntry(text, color, ID, sign, statusText)
    End Function

    Public Shared Function GetProfiles() As List(Of vmProfile)
        ' Returns Nothing rather than an empty list, so callers must test for Nothing before
        ' iterating.
        If APIClass Is Nothing Then Return Nothing
        Return APIClass.GetProfiles()
    End Function

    Public Shared Function ExecuteMacro(ByVal ProfileMacroGUID As String) As Boolean
        If APIClass Is Nothing Then Return False
        Return APIClass.ExecuteMacro(ProfileMacroGUID)
    End Function


    Public Shared Function GetActiveProfileGUID() As String
        If APIClass Is Nothing Then Return "No Profile"
        Return APIClass.GetActiveProfileGUID()
    End Function

    Public Shared Function CommandExists(ByVal CommandName As String) As String
        If APIClass Is Nothing Then Return Nothing
        Return APIClass.CommandExists(CommandName)
    End Function
    Public Shared Function GetDataDirectory() As String
        If APIClass Is Nothing Then Return Nothing
        Return APIClass.GetDataDirectory()
    End Function

    Public Shared Sub SendKey(ByVal KeyboardAction As KeyboardAction)
        ' Does nothing when no host is registered, whereas the functions above return a fallback
        ' value.
        If APIClass IsNot Nothing Then APIClass.KeyboardActionAPI(KeyboardAction)
    End Sub

End Class
Public Structure vmProfile
    Public ProfileName As String
    Public GUID As String
    ''' <summary>
    ''' Structure fields start as Nothing, so this list is Nothing until it is assigned.
    ''' </summary>
    Public Commands As List(Of Commands)
End Structure
Public Structure Commands
    Public RecocnitionText As String
    Public GUID As String
End Structure
