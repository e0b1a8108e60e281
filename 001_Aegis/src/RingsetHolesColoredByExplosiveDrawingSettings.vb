' Holds settings for drawing holes: whether disabled holes show, a style for unavailable holes, a
' draw mode, an outline and a background opacity. Each setter raises PropertyChanged with its
' matching PI_ constant, and only when the value differs, so bound views refresh only on real
' changes. The two style getters build defaults on first read through their own setters, so that
' first read also raises a notification. Clone makes a separate copy with cloned styles, while
' Load copies another instance's values into this one and keeps its existing style objects.
Imports System.ComponentModel
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.Language
Imports UUBase.Common.Math
Imports UUBase.Common.ObjectStyles

Public Class RingsetHolesColoredByExplosiveDrawingSettings
    Implements INotifyPropertyChanged
    Implements IBindableObject

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Public, so outside code can raise a notification too; listeners receive whatever name string
    ''' is passed.
    ''' </summary>
    Public Sub OnPropertyChanged(property_str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(property_str))
    End Sub

    Private _ShowDisabledHoles As Boolean
    Public Const PI_SHOW_DISABLED_HOLES As String = "ShowDisabledHoles"
    Public Property ShowDisabledHoles As Boolean
        Get
            Return _ShowDisabledHoles
        End Get
        Set(value As Boolean)
            If _ShowDisabledHoles <> value Then
                _ShowDisabledHoles = value
                OnPropertyChanged(PI_SHOW_DISABLED_HOLES)
            End If
        End Set
    End Property

    Private _UnavailableHoleStyle As PolygonStyle
    Public Const PI_UNAVAILABLE_HOLE_STYLE As String = "UnavailableHoleStyle"
    Public Property UnavailableHoleStyle As PolygonStyle
        Get
            ' The default is a fill of white at alpha 50 with a solid black outline at alpha 100
            ' and width 1.0. The setter's notification fires before the fill and outline are set,
            ' and assigning Nothing makes the next read rebuild this default.
            If _UnavailableHoleStyle Is Nothing Then
                Me.UnavailableHoleStyle = New PolygonStyle()
                _UnavailableHoleStyle.BackgroundColor = Color.FromArgb(50, Color.White)
                _UnavailableHoleStyle.Outline = New LineStyle2(Color.FromArgb(100, Color.Black), 1.0F, Drawing2D.DashStyle.Solid)
            End If
            Return _UnavailableHoleStyle
        End Get
        Set(value As PolygonStyle)
            ' The shared Equals handles Nothing on either side; whether two distinct styles with
            ' equal content count as equal depends on PolygonStyle's own Equals.
            If Not Equals(value, _UnavailableHoleStyle) Then
                _UnavailableHoleStyle = value
                OnPropertyChanged(PI_UNAVAILABLE_HOLE_STYLE)
            End If
        End Set
    End Property

    Enum HoleDrawStyle
        <LocalizableDescription("str_proportional")>
        Proportional
        <LocalizableDescription("str_elevation")>
        Elevation
    End Enum

    ''' <summary>
    ''' Left uninitialised, so the mode starts as Proportional, the enum's zero member.
    ''' </summary>
    Private _ExplosiveHoleDrawingMode As HoleDrawStyle
    Public Const PI_AVAILABLE_HOLE_DRAWING_MODE As String = "ExplosiveHoleDrawingMode"
    Public Property ExplosiveHoleDrawingMode As HoleDrawStyle
        Get
            Return _ExplosiveHoleDrawingMode
        End Get
        Set(value As HoleDrawStyle)
            If value <> _ExplosiveHoleDrawingMode Then
                _ExplosiveHoleDrawingMode = value
                OnPropertyChanged(PI_AVAILABLE_HOLE_DRAWING_MODE)
            End If
        End Set
    End Property

    Private _ExplosiveHoleOutline As LineStyle2
    Public Const PI_EXPLOSIVE_HOLE_OUTLINE As String = "ExplosiveHoleOutline"
    Public Property ExplosiveHoleOutline As LineStyle2
        Get
            ' A first read builds a default LineStyle2 through the setter, which raises
            ' PropertyChanged for the outline.
            If _ExplosiveHoleOutline Is Nothing Then
                Me.ExplosiveHoleOutline = New LineStyle2()
            End If
            Return _ExplosiveHoleOutline
        End Get
        Set(value As LineStyle2)
            If Not Equals(value, _ExplosiveHoleOutline) Then
                _ExplosiveHoleOutline = value
                OnPropertyChanged(PI_EXPLOSIVE_HOLE_OUTLINE)
            End If
        End Set
    End Property

    Private _ExplosiveHoleBackgroundOpacity As Double
    Public Const PI_EXPLOSIVE_HOLE_BACKGROUND_OPACITY As String = "ExplosiveHoleBackgroundOpacity"
    Public Property ExplosiveHoleBackgroundOpacity As Double
        Get
            Return _ExplosiveHoleBackgroundOpacity
        End Get
        Set(value As Double)
            ' Changes within the 0.001 tolerance count as no change: with 0.5004 stored, setting
            ' 0.5 keeps 0.5004 and raises nothing. The value is not clamped, and it starts at 0.
            If Not DoubleHelper.DoubleEquals(_ExplosiveHoleBackgroundOpacity, value, 0.001) Then
                _ExplosiveHoleBackgroundOpacity = value
                OnPropertyChanged(PI_EXPLOSIVE_HOLE_BACKGROUND_OPACITY)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reading the style properties here builds their defaults on this source object first, which
    ''' raises its events.
    ''' </summary>
    Public Function Clone() As RingsetHolesColoredByExplosiveDrawingSettings
        Return New RingsetHolesColoredByExplosiveDrawingSettings With
        {
                .ExplosiveHoleBackgroundOpacity = ExplosiveHoleBackgroundOpacity,
                .ExplosiveHoleDrawingMode = ExplosiveHoleDrawingMode,
                .ExplosiveHoleOutline = ExplosiveHoleOutline.Clone,
                .UnavailableHoleStyle = UnavailableHoleStyle.Clone,
                .ShowDisabledHoles = ShowDisabledHoles
        }
    End Function

    Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        Return Clone()
    End Function

    ''' <summary>
    ''' Input of another type, or Nothing, is ignored. Scalars go through the setters so that
    ''' differences notify, but the styles are loaded into the existing instances, so bindings to
    ''' the style objects themselves stay valid.
    ''' </summary>
    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
        Dim dbcap = TryCast(item, RingsetHolesColoredByExplosiveDrawingSettings)

        If dbcap IsNot Nothing Then
            ExplosiveHoleBackgroundOpacity = dbcap.ExplosiveHoleBackgroundOpacity
            ExplosiveHoleDrawingMode = dbcap.ExplosiveHoleDrawingMode
            ExplosiveHoleOutline.Load(dbcap.ExplosiveHoleOutline)

            ShowDisabledHoles = dbcap.ShowDisabledHoles
            UnavailableHoleStyle.Load(dbcap.UnavailableHoleStyle)
        End If
    End Sub

End Class
