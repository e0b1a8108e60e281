' Holds whether wireframe polygons are drawn in their own style or in an overriding PolygonStyle,
' and exposes both for data binding. The style setter subscribes to the style's PropertyChanged
' and re-raises each inner change as this object's own event, so listeners also see edits made
' inside the style. Load copies another instance's mode and loads its style values into the style
' already held. Clone relies on that to give each copy its own style object.
Imports System.ComponentModel
Imports calmeZo.Aegis.Base
Imports calmeZo.Aegis.UI.ObjectStyleModule
Imports calmeZo.Aegis.UI.ObjectStyleModule.WireFrameObjectStyles
Imports calmeZo.Utilities
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.ObjectStyles



Namespace Settings.New_Project_Settings.Misc._Settings_Objects.WireframeRenderSettings
Public Class PolygonOptions
    Implements INotifyPropertyChanged, IBindableObject

    ''' <summary>A default polygon style, which overrides the wireframe's own.</summary>
    Public Sub New()
        Me.New(New UUBase.Common.ObjectStyles.PolygonStyle(), True)
    End Sub

    ''' <summary>The polygon style given, overriding the wireframe's own style or not.</summary>
    Public Sub New(style As UUBase.Common.ObjectStyles.PolygonStyle, overrideStyle As Boolean)
        ' Assigning through the property hooks the style's PropertyChanged, though nothing listens
        ' yet; the mode goes straight into the field, so it raises no event.
        OverriddenPolygonStyle = style
        _PolygonDisplayMode = If(overrideStyle, DisplayMode.OverrideStyle, DisplayMode.WireframeStyle)
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Enum DisplayMode
        <LocalizableDescription("str_OverrideStyle")> OverrideStyle
        <LocalizableDescription("str_WireframeStyle")> WireframeStyle
    End Enum


    'OverriddenPolygonStyle
    Public Const PiOverriddenPolygonStyle As String = "PolygonStyle"
    Dim _OverriddenPolygonStyle As UUBase.Common.ObjectStyles.PolygonStyle
    Public Property OverriddenPolygonStyle() As UUBase.Common.ObjectStyles.PolygonStyle
        Get
            Return _OverriddenPolygonStyle
        End Get
        Set(ByVal value As UUBase.Common.ObjectStyles.PolygonStyle)
            ' Returns early when both are the same reference, both are Nothing, or the style
            ' type's Equals reports them equal, so no handler is re-added and no event fires.
            If Object.Equals(_OverriddenPolygonStyle, value) Then Return
            ' Unhooking first keeps a replaced style from still forwarding its changes to this
            ' object.
            If _OverriddenPolygonStyle IsNot Nothing Then RemoveHandler _OverriddenPolygonStyle.PropertyChanged, AddressOf _OverriddenPolygonStyle_PropertyChanged
            _OverriddenPolygonStyle = value
            If _OverriddenPolygonStyle IsNot Nothing Then AddHandler _OverriddenPolygonStyle.PropertyChanged, AddressOf _OverriddenPolygonStyle_PropertyChanged
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PiOverriddenPolygonStyle))
        End Set
    End Property

    'PolygonDisplayMode
    Public Const PiPolygonDisplayMode As String = "PolygonDisplayMode"
    Dim _PolygonDisplayMode As DisplayMode
    Public Property PolygonDisplayMode() As DisplayMode
        Get
            Return _PolygonDisplayMode
        End Get
        Set(ByVal value As DisplayMode)
            If Object.Equals(_PolygonDisplayMode, value) Then Return
            _PolygonDisplayMode = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PiPolygonDisplayMode))
        End Set
    End Property


    Private Sub _OverriddenPolygonStyle_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        ' Passes the inner sender and arguments through unchanged, so listeners get the style as
        ' sender and the style's own property name, not PiOverriddenPolygonStyle.
        RaiseEvent PropertyChanged(sender, e)
    End Sub

    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load

        Dim p As PolygonOptions = TryCast(item, PolygonOptions)
        If p IsNot Nothing Then
            ' Loads values into the style already held instead of swapping the reference, so the
            ' existing handler stays hooked; this needs OverriddenPolygonStyle to be set, and
            ' items of any other type are ignored.
            OverriddenPolygonStyle.Load(p.OverriddenPolygonStyle)
            PolygonDisplayMode = p.PolygonDisplayMode
        End If
    End Sub

    Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        Return Clone()
    End Function

    Public Function Clone() As PolygonOptions
        Dim p As New PolygonOptions
        p.Load(Me)
        Return p
    End Function


End Class
End Namespace
