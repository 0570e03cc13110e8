Imports System.Collections.Generic
Imports System.Linq
Imports System.IO
Imports System.Reflection
Imports vmAPI

Public Module PluginLoader

    ''' <summary>
    ''' Load all plugins from supplied path
    ''' </summary>
    ''' <param name="path"></param>
    ''' <returns>List of plugins in supplied path</returns>
    Public Function LoadPlugins(ByVal path As String) As ICollection(Of vmInterface)

        ' A missing folder yields Nothing, while a folder without plugins yields an empty
        ' collection.
        If Directory.Exists(path) Then

            Dim dllFileNames As String() = Directory.GetFiles(path, "*.dll")

            Dim assemblies As ICollection(Of Assembly) = New List(Of Assembly)(dllFileNames.Length)
            For Each dllFile In dllFileNames

                ' A DLL that is not a .NET assembly makes GetAssemblyName throw, so it is
                ' skipped.
                Dim asmName As AssemblyName
                Try
                    asmName = AssemblyName.GetAssemblyName(dllFile)
                Catch ex As System.BadImageFormatException
                    Continue For
                End Try
                Dim asm As Assembly = Assembly.Load(asmName)

                assemblies.Add(asm)
            Next

            Dim seekedType As Type = GetType(vmInterface)

            'We can seek all types
            'Say type has to do GetInterface(...) != null

            Dim foundTypes As New List(Of Type)
            For Each loadedAssembly As Assembly In assemblies
                If (loadedAssembly Is Nothing) Then
                    Continue For
                End If

                For Each pluginType As Type In loadedAssembly.GetTypes
                    ' Activator.CreateInstance cannot build interfaces or abstract classes, so
                    ' they are skipped.
                    If pluginType.IsInterface Or pluginType.IsAbstract Then
                        Continue For
                    Else
                        ' GetInterface also finds vmInterface when a base class implements it.
                        If pluginType.GetInterface(seekedType.FullName) IsNot Nothing Then

                            foundTypes.Add(pluginType)
                        End If
                    End If

                Next

            Next
            'Now we instantiate all retrieved types. 

            Dim instances As ICollection(Of vmInterface) = New List(Of vmInterface)(foundTypes.Count)
            For Each pluginType As Type In foundTypes

                ' Each plugin type needs a public parameterless constructor, otherwise
                ' CreateInstance throws.
                Dim cmd As vmInterface = DirectCast(Activator.CreateInstance(pluginType), vmInterface)
                instances.Add(cmd)
            Next

            Return instances
        End If
        Return Nothing

    End Function
End Module
