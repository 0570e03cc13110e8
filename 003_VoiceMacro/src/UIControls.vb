Imports System.Windows.Forms

''' <summary>
''' ToolTip is a plain string that starts as Nothing. The class never shows it, so other code must
''' read it and display it. The same holds for every UI control below.
''' </summary>
Public Class UILabel
    Inherits Label
#Region "Properties"

    ''' <summary>
    ''' The ToolTip shown when the mouse pointer hovers over the control.
    ''' </summary>
    <System.ComponentModel.Description("The ToolTip shown when the mouse pointer hovers over the control.")>
    Public Property ToolTip As String

#End Region
End Class

Public Class UIButton
    Inherits Button
#Region "Properties"

    ''' <summary>
    ''' The ToolTip shown when the mouse pointer hovers over the control.
    ''' </summary>
    <System.ComponentModel.Description("The ToolTip shown when the mouse pointer hovers over the control.")>
    Public Property ToolTip As String

#End Region
End Class

Public Class UITextBox
    Inherits TextBox
#Region "Properties"

    ''' <summary>
    ''' The ToolTip shown when the mouse pointer hovers over the control.
    ''' </summary>
    <System.ComponentModel.Description("The ToolTip shown when the mouse pointer hovers over the control.")>
    Public Property ToolTip As String

#End Region
End Class

''' <summary>
''' Adds only ToolTip; Minimum, Maximum and value limits stay those of NumericUpDown.
''' </summary>
Public Class UINumericUpDown
    Inherits NumericUpDown
#Region "Properties"

    ''' <summary>
    ''' The ToolTip shown when the mouse pointer hovers over the control.
    ''' </summary>
    <System.ComponentModel.Description("The ToolTip shown when the mouse pointer hovers over the control.")>
    Public Property ToolTip As String

#End Region
End Class

Public Class UIListBox
    Inherits ListBox
#Region "Properties"

    ''' <summary>
    ''' The ToolTip shown when the mouse pointer hovers over the control.
    ''' </summary>
    <System.ComponentModel.Description("The ToolTip shown when the mouse pointer hovers over the control.")>
    Public Property ToolTip As String

#End Region
End Class

Public Class UICheckBox
    Inherits CheckBox
#Region "Properties"

    ''' <summary>
    ''' The ToolTip shown when the mouse pointer hovers over the control.
    ''' </summary>
    <System.ComponentModel.Description("The ToolTip shown when the mouse pointer hovers over the control.")>
    Public Property ToolTip As String

#End Region
End Class

''' <summary>
''' ButtonGroup is only stored here; this class adds no handler, so any clearing of other buttons by
''' group happens outside it. While AutoCheck is on, Windows Forms still unchecks sibling
''' RadioButtons in the same parent container, whatever ButtonGroup holds.
''' </summary>
Public Class UIRadioButton
    Inherits RadioButton
#Region "Properties"

    ''' <summary>
    ''' The ToolTip shown when the mouse pointer hovers over the control.
    ''' </summary>
    <System.ComponentModel.Description("The ToolTip shown when the mouse pointer hovers over the control.")>
    Public Property ToolTip As String

    ''' <summary>
    ''' The RadioButton Group that the RadioButton is assigned to. If one RadioButton of the same Group is selected, the other RadioButtons are deselected.
    ''' </summary>
    <System.ComponentModel.Description("The RadioButton Group that the RadioButton is assigned to. If one RadioButton of the same Group is selected, the other RadioButtons are deselected.")>
    Public Property ButtonGroup As String

#End Region
End Class

''' <summary>
''' Adds only ToolTip; the date value and its range come from DateTimePicker unchanged.
''' </summary>
Public Class UIDateTimePicker
    Inherits DateTimePicker
#Region "Properties"

    ''' <summary>
    ''' The ToolTip shown when the mouse pointer hovers over the control.
    ''' </summary>
    <System.ComponentModel.Description("The ToolTip shown when the mouse pointer hovers over the control.")>
    Public Property ToolTip As String

#End Region
End Class
