Imports Newtonsoft.Json
Imports Newtonsoft.Json.Serialization

Namespace Serialization

    ''' <summary>
    ''' Ties the type names that project and settings files carry ($type, written with
    ''' TypeNameHandling) to the program's types. Only registered types are rebuilt: a type is
    ''' registered with AddMappings, under its own name and under the names (older names, other
    ''' assemblies) that files may give it. A mapping added with useOnWrite is also the name that
    ''' type is written under. DefineMappings registers the base library's packages; a program's
    ''' binder overrides it, calling MyBase.DefineMappings first, to add its own. A name that is
    ''' not registered stops the reading (JsonSerializationException).
    ''' </summary>
    Public Class SerializationBinder
        Implements ISerializationBinder

        Private ReadOnly _fallback As New DefaultSerializationBinder()
        Private ReadOnly _byName As New Dictionary(Of Tuple(Of String, String), Type)
        Private ReadOnly _names As New Dictionary(Of Type, TypeSpecifier)
        Private ReadOnly _registered As New HashSet(Of Type)

        Public Sub New()
            DefineMappings()
        End Sub

        ''' <summary>The base library's packages, under their own names.</summary>
        Protected Overridable Sub DefineMappings()
            For Each t In {GetType(LineStyle2DP), GetType(TextStyleDP), GetType(PolygonStyleDP), GetType(PointStyleDP),
                           GetType(SVGStampDP), GetType(Point3DP), GetType(Plane3DP), GetType(MeshDP), GetType(LicenseFileTypeDP),
                           GetType(ExplosiveDP), GetType(RockDP), GetType(PointMarkerDP)}
                _registered.Add(t)
            Next
        End Sub

        ''' <summary>Registers T, and T under each of typeNames in assemblyName.</summary>
        Protected Sub AddMappings(Of T)(assemblyName As String, typeNames As IEnumerable(Of String), useOnWrite As Boolean)
            AddMappings(Of T)(typeNames.Select(Function(name) New TypeSpecifier(assemblyName, name)).ToList(), useOnWrite)
        End Sub

        ''' <summary>Registers T, and T under each of the names; with useOnWrite, T is written under the first.</summary>
        Protected Sub AddMappings(Of T)(specifiers As List(Of TypeSpecifier), useOnWrite As Boolean)
            _registered.Add(GetType(T))
            For Each specifier In specifiers
                _byName(Tuple.Create(specifier.AssemblyName, specifier.TypeName)) = GetType(T)
            Next
            If useOnWrite AndAlso specifiers.Count > 0 Then _names(GetType(T)) = specifiers(0)
        End Sub

        Public Function BindToType(assemblyName As String, typeName As String) As Type Implements ISerializationBinder.BindToType
            Dim mapped As Type = Nothing
            If _byName.TryGetValue(Tuple.Create(assemblyName, typeName), mapped) Then Return mapped

            Dim resolved As Type = Nothing
            Try
                resolved = _fallback.BindToType(assemblyName, typeName)
            Catch ex As JsonSerializationException
            End Try
            If resolved IsNot Nothing AndAlso IsAllowed(resolved) Then Return resolved
            Throw New JsonSerializationException(String.Format("The type {0}, {1} is not one this program reads.", typeName, assemblyName))
        End Function

        Public Sub BindToName(serializedType As Type, ByRef assemblyName As String, ByRef typeName As String) Implements ISerializationBinder.BindToName
            Dim specifier As TypeSpecifier = Nothing
            If _names.TryGetValue(serializedType, specifier) Then
                assemblyName = specifier.AssemblyName
                typeName = specifier.TypeName
            Else
                _fallback.BindToName(serializedType, assemblyName, typeName)
            End If
        End Sub

        ''' <summary>A registered type, a value (number, enumeration, structure) or string, or an array or framework collection of allowed types.</summary>
        Private Function IsAllowed(t As Type) As Boolean
            If _registered.Contains(t) OrElse t.IsValueType OrElse t Is GetType(String) Then Return True
            If t.IsArray Then Return IsAllowed(t.GetElementType())
            If t.IsGenericType AndAlso t.Assembly Is GetType(Object).Assembly Then
                Return t.GetGenericArguments().All(Function(argument) IsAllowed(argument))
            End If
            Return False
        End Function

    End Class

End Namespace
