' Holds the display options for charge polylines: coloring style, neutral and unavailable colors,
' and line width. It reports each change through PropertyChanged, using the PI_ constants as
' property names. Every setter returns early when the new value equals the stored one, so
' listeners only hear real changes. Load copies another instance's values through those same
' setters. Clone builds a default instance and loads this one into it, so the copy starts with
' none of the original's listeners.
Imports System.ComponentModel
Imports UUBase.Common.Core.Interfaces
Imports UUBase

Public Class ChargePolylineDisplaySettings
    Implements INotifyPropertyChanged, IBindableObject
#Region "I-Property-Changed"

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Setters pass the matching PI_ constant here, so a bound listener can tell which option
    ''' changed from the event arguments alone.
    ''' </summary>
    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

#End Region

#Region "Properties"
#Region "Coloring Style"
    Private _coloringStyle As ColoringType

    Public Property ColoringStyle As ColoringType
        Get
            Return _coloringStyle
        End Get
        Set(value As ColoringType)
            ' Equals on the boxed enum compares the underlying value, so assigning the current
            ' style raises nothing.
            If Equals(value, _coloringStyle) Then Return

            _coloringStyle = value
            OnPropertyChanged(PI_COLORING_STYLE)
        End Set
    End Property

    Public Const PI_COLORING_STYLE = "ColoringStyle"

#Region "ColoringType"
    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
    Public Enum ColoringType
        <LocalizableDescription("str_flat")> Flat
        <LocalizableDescription("str_shaded")> Shaded
    End Enum

#End Region
#End Region

#Region "Neutral Color"
    Private _neutralColor As Color

    Public Property NeutralColor As Color
        Get
            Return _neutralColor
        End Get
        Set(value As Color)
            ' Color equality also compares the named-color state, so a named color and the same
            ' ARGB built with FromArgb count as different and still raise the event.
            If Equals(value, _neutralColor) Then Return

            _neutralColor = value
            OnPropertyChanged(PI_NEUTRAL_COLOR)
        End Set
    End Property

    Public Const PI_NEUTRAL_COLOR = "NeutralColor"
#End Region

#Region "Unavailable Color"
    Private _unavailableColor As Color

    Public Property UnavailableColor As Color
        Get
            Return _unavailableColor
        End Get
        Set(value As Color)
            If Equals(value, _unavailableColor) Then Return

            _unavailableColor = value
            OnPropertyChanged(PI_UNAVAILABLE_COLOR)
        End Set
    End Property

    Public Const PI_UNAVAILABLE_COLOR = "UnavailableColor"
#End Region

#Region "Charge Polyline Drawing Width"
    Private _chargeDrawingWidth As Integer

    Public Property ChargeDrawingWidth As Integer
        Get
            Return _chargeDrawingWidth
        End Get
        Set(value As Integer)
            ' No range check is made: zero or negative widths are stored and handed to the drawer
            ' unchanged.
            If value = _chargeDrawingWidth Then Return

            _chargeDrawingWidth = value
            OnPropertyChanged(PI_CHARGE_DRAWING_WIDTH)
        End Set
    End Property

    Public Const PI_CHARGE_DRAWING_WIDTH = "ChargeDrawingWidth"
#End Region

#End Region

    ''' <summary>
    ''' Copies through the property setters rather than the fields, so each value that differs fires
    ''' its own PropertyChanged. An item that is Nothing or of another type leaves this instance
    ''' untouched.
    ''' </summary>
    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
        Dim csb = TryCast(item, ChargePolylineDisplaySettings)

        If csb IsNot Nothing Then
            ColoringStyle = csb.ColoringStyle
            NeutralColor = csb.NeutralColor
            UnavailableColor = csb.UnavailableColor

            ChargeDrawingWidth = csb.ChargeDrawingWidth
        End If
    End Sub

    ''' <summary>
    ''' The new instance starts as Flat with empty colors and width 0, then takes every value from
    ''' this one without any handlers attached to the original.
    ''' </summary>
    Public Function Clone() As ChargePolylineDisplaySettings
        Dim res As New ChargePolylineDisplaySettings
        res.Load(Me)
        Return res
    End Function

    Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        Return Clone()
    End Function
End Class
