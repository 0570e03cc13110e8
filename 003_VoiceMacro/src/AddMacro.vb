' Form whose fields hold the command, group and flags that other classes set, alongside private
' working state.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class AddMacro
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Public Boolean fields like this start False until code sets them.
    ''' </summary>
    Public AddNew As Boolean
    Public KeepCommand As Boolean

    Public IsEditing As Boolean
    Public CurrentCommand As Main.Commands
    Public CurrentGroup As String
    ''' <summary>
    ''' Declared without a size, so it stays Nothing until assigned.
    ''' </summary>
    Private copyAction() As Main.MacroAction
    Private Groups() As String
    Private Title As String
    Public OpenScheduler As Boolean
    Private HasChanges As Boolean
    Private lastmousepos As Point

End Class
