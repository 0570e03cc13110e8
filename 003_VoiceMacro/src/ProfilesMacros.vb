' Declares the designer half of the ProfilesMacros Windows form. It holds the form's disposal
' logic, its WithEvents controls (a split layout, a search bar with next, previous and close
' buttons, a macro grid and context-menu items) and the fields for profile state. The constructor
' only calls InitializeComponent, which builds those controls.
Imports NAudio
Imports vmAPI
Imports System.Threading.Thread
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ProfilesMacros
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the component
        ' container throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents TableLayoutPanelSearch As TableLayoutPanel
    Friend WithEvents btnNext As Button
    Friend WithEvents btnPrev As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents cbSearch As ComboBox
    Friend WithEvents btnCloseSearch As Button
    Friend WithEvents dgMacros As DataGridView
    Friend WithEvents tsmDeleteAllMacros As ToolStripMenuItem
    Friend WithEvents btnAutoEx As Button
    Friend WithEvents tsmExportHTML As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ctmCopyGUIDs As ToolStripMenuItem
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Description As DataGridViewTextBoxColumn
    Friend WithEvents tsmChangeGroup As ToolStripMenuItem
    Friend WithEvents NewGroupToolStripMenuItem As ToolStripMenuItem

    ''' <summary>
    ''' This starts as an empty array rather than Nothing, so its length can be read before any
    ''' profiles are assigned.
    ''' </summary>
    Public CurrentProfiles() As Main.VoiceMacroProfile = {}
    Public CurrentProfileIndex As Integer
    ''' <summary>
    ''' These stay Nothing until a command or group is copied.
    ''' </summary>
    Private CopiedCommand() As Main.Commands = Nothing
    Private CopiedGroup() As Main.Group = Nothing
    ''' <summary>
    ''' A value of -1 here and in the next field means there is no direct-edit target.
    ''' </summary>
    Public DirectEditIndexMacro As Integer = -1
    Public DirectEditIndexProfile As Integer = -1
    Public DirectAdd As Boolean = False
    Dim lastselected As Integer
    Public DefaultProfile As String
    Public GlobalProfile As String
    Private HasControlPressed As Boolean = False
    Public SortGroupString As String
    Private ispopulatingsearch As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
