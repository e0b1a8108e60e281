' Holds whether polylines are drawn in their own style or in an overriding LineStyle2, and exposes
' both for data binding. The style setter hooks the style's PropertyChanged and re-raises inner
' changes as this object's own, so a binding on the options also sees edits inside the style. Load
' copies another instance's mode and loads its style values into the style already held. Clone
' builds a default instance and loads into it. Equality compares the mode and the style.
Imports System.ComponentModel
Imports calmeZo.Aegis.Base
Imports calmeZo.Aegis.UI.ObjectStyleModule
Imports calmeZo.Aegis.UI.ObjectStyleModule.WireFrameObjectStyles
Imports calmeZo.Utilities
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.ObjectStyles



Namespace Settings.New_Project_Settings.Misc._Settings_Objects.WireframeRenderSettings
Public Class PolylineOptions
    Implements INotifyPropertyChanged, IBindableObject

    ''' <summary>A default line style, which overrides the polyline's own.</summary>
    Public Sub New()
        Me.New(New UUBase.Common.ObjectStyles.LineStyle2(), True)
    End Sub

    ''' <summary>The line style given, overriding the polyline's own style or not.</summary>
    Public Sub New(style As UUBase.Common.ObjectStyles.LineStyle2, overrideStyle As Boolean)
        ' The property setter hooks the style's change events here; the mode is written to the
        ' field directly, so construction raises no mode change.
        OverriddenPolylineStyle = style
        _PolylineDisplayMode = If(overrideStyle, DisplayMode.OverrideStyle, DisplayMode.PolylineStyle)
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Enum DisplayMode
        <LocalizableDescription("str_OverrideStyle")> OverrideStyle
        <LocalizableDescription("str_PolylineStyle")> PolylineStyle
    End Enum

    'OverriddenPolylineStyle
    Public Const PiOverriddenPolylineStyle As String = "OverriddenPolylineStyle"
    Dim _OverriddenPolylineStyle As UUBase.Common.ObjectStyles.LineStyle2
    Public Property OverriddenPolylineStyle() As UUBase.Common.ObjectStyles.LineStyle2
        Get
            Return _OverriddenPolylineStyle
        End Get
        Set(ByVal value As UUBase.Common.ObjectStyles.LineStyle2)
            If Object.Equals(_OverriddenPolylineStyle, value) Then Return
            ' The old style is unhooked before the swap, so a replaced style stops forwarding its
            ' changes here.
            If _OverriddenPolylineStyle IsNot Nothing Then RemoveHandler _OverriddenPolylineStyle.PropertyChanged, AddressOf _OverriddenPolylineStyle_PropertyChanged
            _OverriddenPolylineStyle = value
            If _OverriddenPolylineStyle IsNot Nothing Then AddHandler _OverriddenPolylineStyle.PropertyChanged, AddressOf _OverriddenPolylineStyle_PropertyChanged
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PiOverriddenPolylineStyle))
        End Set
    End Property

    'PolylineDisplayMode
    Public Const PiPolylineDisplayMode As String = "PolylineDisplayMode"
    Dim _PolylineDisplayMode As DisplayMode
    Public Property PolylineDisplayMode() As DisplayMode
        Get
            Return _PolylineDisplayMode
        End Get
        Set(ByVal value As DisplayMode)
            If Object.Equals(_PolylineDisplayMode, value) Then Return
            _PolylineDisplayMode = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PiPolylineDisplayMode))
        End Set
    End Property


    Private Sub _OverriddenPolylineStyle_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        ' Re-raises with the style as sender and the style's own property name, so listeners
        ' cannot rely on PiOverriddenPolylineStyle for inner edits.
        RaiseEvent PropertyChanged(sender, e)
    End Sub


    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load

        Dim p As PolylineOptions = TryCast(item, PolylineOptions)
        If p IsNot Nothing Then
            ' Requires OverriddenPolylineStyle to be set; the held style is loaded in place,
            ' keeping its handler hooked, and non-PolylineOptions items are skipped.
            OverriddenPolylineStyle.Load(p.OverriddenPolylineStyle)
            PolylineDisplayMode = p.PolylineDisplayMode
        End If
    End Sub

    Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        Return Clone()
    End Function

    Public Function Clone() As PolylineOptions
        ' The parameterless constructor creates a fresh LineStyle2 and Load fills it, so the clone
        ' does not share the source's style reference.
        Dim p As New PolylineOptions
        p.Load(Me)
        Return p
    End Function


#Region "Equals and GetHashCode implementation"
    Public Overloads Function Equals(other As PolylineOptions) As Boolean
        If other Is Nothing Then Return False
        If other Is Me Then Return True

        ' Equal when the modes match and the styles pass Object.Equals: same reference, both
        ' Nothing, or equal by the style type's own Equals.
        If other.PolylineDisplayMode <> PolylineDisplayMode Then Return False
        If Not Object.Equals(other.OverriddenPolylineStyle, OverriddenPolylineStyle) Then Return False

        Return True
    End Function

    Public Overrides Function Equals(obj As Object) As Boolean
        If obj Is Nothing Then
            Return False
        End If
        If Object.ReferenceEquals(Me, obj) Then
            Return True
        End If
        ' Needs an exact runtime type match, so an instance of a derived class never equals a
        ' PolylineOptions, even with the same values.
        If obj.GetType IsNot Me.GetType Then
            Return False
        End If
        Return Equals(DirectCast(obj, PolylineOptions))
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return HashCodes.CreateHashCode()
    End Function
#End Region
End Class
End Namespace
