Namespace Serialization

    ''' <summary>A type as a file names it: the assembly name and the full type name written there.</summary>
    Public Class TypeSpecifier

        Public Sub New(assemblyName As String, typeName As String)
            Me.AssemblyName = assemblyName
            Me.TypeName = typeName
        End Sub

        Public ReadOnly Property AssemblyName As String
        Public ReadOnly Property TypeName As String

    End Class

End Namespace
