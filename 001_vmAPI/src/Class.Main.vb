''' <summary>
''' Macro action codes published to the host and plugins (the number stored in an action's MacroType).
''' </summary>
Public Class Main
    Public Enum vmMacroType
        ChangeRecondinzer = 19
    End Enum
End Class
