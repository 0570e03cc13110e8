Imports System.ComponentModel

Namespace ControlHelpers

    ''' <summary>
    ''' Property grid of the Show UI designer. It lists only the properties a UI window stores for
    ''' itself and its elements (Main.ShowUIAction, Main.UIElement); one a control lacks is absent.
    ''' </summary>
    Public Class FilteredPropertyGrid
        Inherits PropertyGrid

        Private Shared ReadOnly ShownProperties As String() = {"Anchor", "AutoSize", "BackColor", "BorderStyle", "ButtonGroup", "Checked", "CustomFormat", "Dock", "Enabled", "FlatAppearance", "FlatStyle", "Font", "ForeColor", "Format", "Increment", "Items", "Location", "Maximum", "Minimum", "Multiline", "Name", "PasswordChar", "Size", "StartPosition", "TabIndex", "TabStop", "Text", "TextAlign", "ToolTip", "Value"}

        ''' <summary>The edited control or window itself; the grid shows it through a Filter.</summary>
        Public Shadows Property SelectedObject As Object
            Get
                Dim f As Filter = TryCast(MyBase.SelectedObject, Filter)
                If f Is Nothing Then Return MyBase.SelectedObject
                Return f.Target
            End Get
            Set(value As Object)
                If value Is Nothing Then MyBase.SelectedObject = Nothing Else MyBase.SelectedObject = New Filter(value)
            End Set
        End Property

        ''' <summary>Describes its target with only the properties in ShownProperties.</summary>
        Private Class Filter
            Inherits CustomTypeDescriptor

            Public ReadOnly Target As Object

            Public Sub New(target As Object)
                MyBase.New(TypeDescriptor.GetProvider(target).GetTypeDescriptor(target))
                Me.Target = target
            End Sub

            Public Overrides Function GetProperties() As PropertyDescriptorCollection
                Return GetProperties(Nothing)
            End Function

            Public Overrides Function GetProperties(attributes() As Attribute) As PropertyDescriptorCollection
                Dim shown = MyBase.GetProperties(attributes).Cast(Of PropertyDescriptor).Where(Function(p) ShownProperties.Contains(p.Name))
                Return New PropertyDescriptorCollection(shown.ToArray, True)
            End Function
        End Class
    End Class

End Namespace
