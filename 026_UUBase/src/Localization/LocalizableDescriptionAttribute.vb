Imports System.ComponentModel
Imports System.Reflection
Imports System.Resources

''' <summary>
''' A description whose text is the string that ResourceManager holds under the given resource
''' name; a part that has its own strings overrides ResourceManager. With no resource manager, or
''' no such string, the description is the resource name itself.
''' </summary>
Public Class LocalizableDescriptionAttribute
    Inherits DescriptionAttribute

    Private ReadOnly _resource As String

    Public Sub New(resource As String)
        MyBase.New(resource)
        _resource = resource
    End Sub

    Protected Overridable ReadOnly Property ResourceManager As ResourceManager
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Description As String
        Get
            Return LocalizedText(ResourceManager, _resource)
        End Get
    End Property

    Friend Shared Function LocalizedText(manager As ResourceManager, resource As String) As String
        If manager Is Nothing OrElse resource Is Nothing Then Return resource
        Dim text = manager.GetString(resource)
        Return If(text, resource)
    End Function

    ''' <summary>
    ''' The description of an enumeration value: the one at index among the descriptions of its
    ''' member (the first when there are fewer), else the member's name.
    ''' </summary>
    Public Shared Function GetEnumDescription(value As [Enum], index As Integer) As String
        If value Is Nothing Then Return String.Empty
        Return GetDescription(value.GetType().GetField(value.ToString()), value.ToString(), index)
    End Function

    ''' <summary>
    ''' The value of enumType whose description or member name is text; Nothing when none is.
    ''' </summary>
    Public Shared Function GetEnumeration(text As String, enumType As Type) As Object
        For Each field In enumType.GetFields(BindingFlags.Public Or BindingFlags.Static)
            If field.Name = text OrElse GetDescriptions(field).Any(Function(d) d.Description = text) Then
                Return field.GetValue(Nothing)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>The descriptions of the members of enumType, in their order.</summary>
    Public Shared Function GetEnumerationList(enumType As Type) As List(Of String)
        Return enumType.GetFields(BindingFlags.Public Or BindingFlags.Static).
            Select(Function(field) GetDescription(field, field.Name, 0)).ToList()
    End Function

    Private Shared Function GetDescription(field As FieldInfo, name As String, index As Integer) As String
        If field Is Nothing Then Return name
        Dim descriptions = GetDescriptions(field)
        If descriptions.Length = 0 Then Return name
        Return descriptions(If(index >= 0 AndAlso index < descriptions.Length, index, 0)).Description
    End Function

    Private Shared Function GetDescriptions(field As FieldInfo) As DescriptionAttribute()
        Return CType(field.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
    End Function

End Class
