Imports System.ComponentModel

Partial Public Class AddMacro
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Private shift As Boolean = False
    Private autoshortcutcheck As Boolean = False
    Private HandlerMouse As Boolean = False
    Private HandlerKeys As Boolean = False
    Private lastchangetime As Long = Long.MaxValue

    Public Sub New()
        InitializeComponent()
        ' .NET clears the designer's column ReadOnly when the grid's ReadOnly is set, Mono does not;
        ' so the Value column follows the grid's ReadOnly for the in-place edits on both.
        Column2.ReadOnly = False
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Skipped when disposing is False, as from a finalizer, where managed components must
            ' not be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally so the base form is still disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
