Imports System.ComponentModel

Namespace ControlHelpers

    ''' <summary>
    ''' Property grid of the Show UI designer. It lists only the properties a UI window stores for
    ''' itself and its elements (Main.ShowUIAction, Main.UIElement); one a control lacks is absent.
    ''' </summary>
    Public Class FilteredPropertyGrid
        Inherits PropertyGrid

        Private Shared ReadOnly ShownProperties As String() = {"Anchor", "AutoSize", "BackColor", "BorderStyle", "ButtonGroup", "Checked", "CustomFormat", "Dock", "Enabled", "FlatAppearance", "FlatStyle", "Font", "ForeColor", "Format", "Increment", "Items", "Location", "Maximum", "Minimum", "Multiline", "Name", "PasswordChar", "Size", "StartPosition", "TabIndex", "TabStop", "Text", "TextAlign", "ToolTip", "Value"}

        Private Shared ReadOnly Filtered As New Runtime.CompilerServices.ConditionalWeakTable(Of Object, Object)

        ''' <summary>
        ''' The edited control or window itself. From then on it is described through a Filter (a
        ''' provider added to the object), so the grid lists only the shown properties.
        ''' </summary>
        Public Shadows Property SelectedObject As Object
            Get
                Return MyBase.SelectedObject
            End Get
            Set(value As Object)
                Dim done As Object = Nothing
                If value IsNot Nothing AndAlso Not Filtered.TryGetValue(value, done) Then
                    TypeDescriptor.AddProvider(New FilterProvider(TypeDescriptor.GetProvider(value)), value)
                    Filtered.Add(value, value)
                End If
                MyBase.SelectedObject = value
            End Set
        End Property

        Private Class FilterProvider
            Inherits TypeDescriptionProvider

            Public Sub New(parent As TypeDescriptionProvider)
                MyBase.New(parent)
            End Sub

            Public Overrides Function GetTypeDescriptor(objectType As Type, instance As Object) As ICustomTypeDescriptor
                Return New Filter(MyBase.GetTypeDescriptor(objectType, instance))
            End Function
        End Class

        ''' <summary>Describes its object with only the properties in ShownProperties.</summary>
        Private Class Filter
            Inherits CustomTypeDescriptor

            Public Sub New(parent As ICustomTypeDescriptor)
                MyBase.New(parent)
            End Sub

            Public Overrides Function GetProperties() As PropertyDescriptorCollection
                Return GetProperties(Nothing)
            End Function

            Public Overrides Function GetProperties(attributes() As Attribute) As PropertyDescriptorCollection
                Dim shown As New List(Of PropertyDescriptor)
                For Each p As PropertyDescriptor In MyBase.GetProperties(attributes)
                    If Array.IndexOf(ShownProperties, p.Name) >= 0 Then shown.Add(p)
                Next
                Return New PropertyDescriptorCollection(shown.ToArray, True)
            End Function
        End Class
    End Class

End Namespace
