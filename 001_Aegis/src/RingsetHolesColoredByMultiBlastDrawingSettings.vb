' Holds the display options for the multi-blast hole drawing: whether disabled holes are shown,
' the fill and outline for available and unavailable holes, and the outline for blasted holes.
' Each style is created with defaults on first read, and each property raises PropertyChanged when
' its value is replaced. The scene item listens for that event to redraw. Clone and Load copy one
' instance's values into another through the style objects' own Load.
Imports System.ComponentModel
Imports calmeZo.Utilities
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.Core
Imports UUBase.Common.ObjectStyles
Imports UUBase

Public Class RingsetHolesColoredByMultiBlastDrawingSettings
    Implements INotifyPropertyChanged
    Implements Interfaces.IBindableObject

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raised from every property setter, including the setter calls made while filling in a
    ''' default on first read.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal property_str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(property_str))
    End Sub

#Region "Settings"
    Public Const PI_SHOW_DISABLED_HOLES As String = "ShowDisabledHoles"
    Private _show_dis As Boolean
    Public Property ShowDisabledHoles As Boolean
        Get
            Return _show_dis
        End Get
        Set(value As Boolean)
            If _show_dis <> value Then
                _show_dis = value
                OnPropertyChanged(PI_SHOW_DISABLED_HOLES)
            End If
        End Set
    End Property
#Region "Hole Line Styles"

    Public Const PI_UNAVAILABLE_HOLE_OUTLINE_STYLE As String = "UnavailableHoleOutlineStyle"
    Private _unav_style As PolygonStyle
    Public Property UnavailableHoleStyle() As PolygonStyle
        Get
            If _unav_style Is Nothing Then
                ' The setter raises PropertyChanged before the default colors below are assigned.
                Me.UnavailableHoleStyle = New PolygonStyle()

                ' An alpha of 50 out of 255 lets most of what lies beneath show through
                ' unavailable holes; available holes use 150, so they look more solid.
                _unav_style.BackgroundColor = Color.FromArgb(50, Color.White)
                _unav_style.Outline = New LineStyle2(Color.FromArgb(100, Color.Black), 1, Drawing2D.DashStyle.Solid)

            End If
            Return _unav_style
        End Get
        Set(value As PolygonStyle)
            ' A value that Equals the current one is ignored, with no notification.
            If Not Object.Equals(value, _unav_style) Then
                _unav_style = value
                OnPropertyChanged(PI_UNAVAILABLE_HOLE_OUTLINE_STYLE)

            End If
        End Set
    End Property

    Public Const PI_AVAILABLE_HOLE_POLYGON_STYLE As String = "AvailableHoleStyle"
    Private _avail_style As PolygonStyle
    Public Property AvailableHoleStyle As PolygonStyle
        Get
            If _avail_style Is Nothing Then
                Me.AvailableHoleStyle = New PolygonStyle()

                _avail_style.BackgroundColor = Color.FromArgb(150, Color.White)
                _avail_style.Outline = New LineStyle2(Color.Black, 1, Drawing2D.DashStyle.Solid)
            End If
            Return _avail_style
        End Get
        Set(value As PolygonStyle)
            If Not Object.Equals(value, _avail_style) Then
                _avail_style = value
                OnPropertyChanged(PI_AVAILABLE_HOLE_POLYGON_STYLE)
            End If
        End Set
    End Property


    Public Const PI_BLAST_HOLE_STYLE As String = "BlastHoleStyle"
    Private _blnk_styl As LineStyle2
    Public Property BlastHoleStyle As LineStyle2
        Get
            If _blnk_styl Is Nothing Then
                ' Only an outline is kept for blasted holes, because their fill comes from the
                ' blast colors.
                Me.BlastHoleStyle = New LineStyle2(Color.Black, 1, Drawing2D.DashStyle.Solid)
            End If
            Return _blnk_styl
        End Get
        Set(value As LineStyle2)
            If Not Object.Equals(value, _blnk_styl) Then
                _blnk_styl = value
                OnPropertyChanged(PI_BLAST_HOLE_STYLE)
            End If
        End Set
    End Property


#End Region
#End Region
#Region "Clone"

    Public Shadows Function Clone() As RingsetHolesColoredByMultiBlastDrawingSettings

        ' A fresh instance starts from its defaults on first read, and Load then overwrites them
        ' with this instance's values.
        Dim new_settings As New RingsetHolesColoredByMultiBlastDrawingSettings
        new_settings.Load(Me)
        Return new_settings

    End Function

    ''' <summary>
    ''' Interface entry point for cloning; returns the same copy as Clone.
    ''' </summary>
    Public Overloads Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone

        Return Clone()

    End Function

#End Region
#Region "Load"

    Public Overloads Sub Load(ByVal item As IBindableObject) Implements IBindableObject.Load

        ' Anything other than this settings type is ignored.
        Dim settings As RingsetHolesColoredByMultiBlastDrawingSettings = TryCast(item, RingsetHolesColoredByMultiBlastDrawingSettings)
        If Not settings Is Nothing Then
            ' The styles are copied into this object's existing style instances rather than
            ' replaced, so references to them stay the same and the copies bypass the style
            ' setters. ShowDisabledHoles is the only value assigned through its setter.
            AvailableHoleStyle.Load(settings.AvailableHoleStyle)
            BlastHoleStyle.Load(settings.BlastHoleStyle)
            ShowDisabledHoles = settings.ShowDisabledHoles
            UnavailableHoleStyle.Load(settings.UnavailableHoleStyle)

        End If
    End Sub

#End Region
End Class
