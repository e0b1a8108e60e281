' Declares a marker attribute that carries trial, perpetual and offline flags and a license key
' string as named settings. Each property only reads or writes its own private field, with no
' checks or links between them.
Imports System.Runtime.InteropServices

Namespace FlagAttributes
''' <summary>
''' AllowMultiple lets one target carry several instances, each with its own settings. Because
''' Inherited is False, derived types and overriding members do not pick the attribute up.
''' </summary>
<AttributeUsage(AttributeTargets.Assembly Or AttributeTargets.Class Or AttributeTargets.Struct Or AttributeTargets.Enum Or AttributeTargets.Method Or AttributeTargets.Parameter Or AttributeTargets.Property Or AttributeTargets.Field Or AttributeTargets.Event Or AttributeTargets.Interface Or AttributeTargets.Delegate, Inherited:=False, AllowMultiple:=True)> _
<ComVisible(True)> _
Friend NotInheritable Class LicenseFeatureAttribute
    Inherits System.Attribute
    Public Property IsTrial As Boolean
        Get
            Return m_isTrial
        End Get

        Set(ByVal value As Boolean)
            m_isTrial = value
        End Set
    End Property

    Public Property IsPerpetual As Boolean
        Get
            Return m_isPerpetual
        End Get

        Set(ByVal value As Boolean)
            m_isPerpetual = value
        End Set
    End Property

    Public Property LicenseKey As String
        Get
            Return m_licenseKey
        End Get

        Set(ByVal value As String)
            m_licenseKey = value
        End Set
    End Property

    Public Property IsOffline As Boolean
        Get
            Return m_isOffline
        End Get

        Set(ByVal value As Boolean)
            m_isOffline = value
        End Set
    End Property

    ''' <summary>
    ''' A property that is never set keeps its default: False for the flags and Nothing for
    ''' LicenseKey.
    ''' </summary>
    Private m_isTrial As Boolean
    Private m_isPerpetual As Boolean
    Private m_isOffline As Boolean
    Private m_licenseKey As String
End Class

End Namespace
