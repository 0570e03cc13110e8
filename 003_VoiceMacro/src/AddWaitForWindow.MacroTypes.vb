Partial Public Class AddWaitForWindow

    ''' <summary>The action code this dialog writes, under the name AddWaitForWindow.vb uses.</summary>
    Private Class MacroAction
        Public Enum MacroTypes
            WaitForWindow = Main.MacroType.WaitForWindow
        End Enum
    End Class

End Class
