' Declares an attribute that can be placed several times on nearly any code element, including the
' assembly and parameters, and is visible to COM but not inherited by derived types. It carries
' three flags and a description. Each is a plain property over its own backing field, with no
' validation or side effects, so unset values stay False or Nothing.
Imports System.Runtime.InteropServices

Namespace Annotations
<AttributeUsage(AttributeTargets.Assembly Or AttributeTargets.Class Or AttributeTargets.Struct Or AttributeTargets.Enum Or AttributeTargets.Method Or AttributeTargets.Property Or AttributeTargets.Field Or AttributeTargets.Event Or AttributeTargets.Interface Or AttributeTargets.Parameter Or AttributeTargets.Delegate, AllowMultiple:=True, Inherited:=False), ComVisible(True)> _
Friend NotInheritable Class ComponentAttribute
    Inherits Attribute

    Private _isRequired As Boolean
    Private _isCached As Boolean
    Private _isReadOnly As Boolean
    ''' <summary>
    ''' Only a field initialiser or an assignment changes this text, so readers must allow for
    ''' Nothing.
    ''' </summary>
    Private _description As String

    Public Property IsRequired As Boolean
        Get
            Return _isRequired
        End Get
        Set(ByVal value As Boolean)
            _isRequired = value
        End Set
    End Property

    Public Property IsCached As Boolean
        Get
            Return _isCached
        End Get
        Set(ByVal value As Boolean)
            _isCached = value
        End Set
    End Property

    Public Property Description As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
        End Set
    End Property

    Public Property IsReadOnly As Boolean
        Get
            Return _isReadOnly
        End Get
        Set(ByVal value As Boolean)
            _isReadOnly = value
        End Set
    End Property
End Class
End Namespace
