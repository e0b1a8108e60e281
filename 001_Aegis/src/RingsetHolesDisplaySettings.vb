' Holds the display options for ring-set holes: which of two drawing modes is active, one settings
' object per mode, and whether disabled holes are shown, raising PropertyChanged so bound views
' refresh. The mode setter also announces the two derived Boolean flags, and the ShowDisabledHoles
' setter pushes its value into both child settings objects. Child settings are created on first
' read, and changes inside the multi-blast child are relayed as a change of that property. Clone
' builds a copy with cloned children, while Load copies values into the existing children.
Imports System.ComponentModel
Imports UUBase.Common.Core.Interfaces
Public Class RingsetHolesDisplaySettings
    Implements INotifyPropertyChanged, IBindableObject

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Raises PropertyChanged with the given name; the PI_ constants hold the names this class
    ''' uses.
    ''' </summary>
    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    Public Const PI_IS_COLOR_BY_BLAST_SELECTED = "isColorByBlastSelected"
    ''' <summary>
    ''' Has no field of its own, so only the SelectedHoleDrawingMode setter announces changes to it.
    ''' </summary>
    Public ReadOnly Property isColorByBlastSelected As Boolean
        Get
            Return _selectedHoleDrawingMode = HoleDrawingMode.Blast
        End Get
    End Property

    Public Const PI_IS_COLOR_BY_EXPLOSIVE_SELECTED = "isColorByExplosiveSelected"
    Public ReadOnly Property isColorByExplosiveSelected As Boolean
        Get
            Return _selectedHoleDrawingMode = HoleDrawingMode.Explosive
        End Get
    End Property

    Public Enum HoleDrawingMode
        <LocalizableDescription("str_Explosive")> Explosive
        <LocalizableDescription("str_Blast")> Blast
    End Enum

    Public Const PI_SELECTED_HOLE_DRAWING_MODE = "SelectedHoleDrawingMode"

    Private _selectedHoleDrawingMode As HoleDrawingMode
    Public Property SelectedHoleDrawingMode As HoleDrawingMode
        Get
            Return _selectedHoleDrawingMode
        End Get
        Set(value As HoleDrawingMode)
            ' Assigning the current mode raises no events at all.
            If value = _selectedHoleDrawingMode Then Return

            _selectedHoleDrawingMode = value
            OnPropertyChanged(PI_SELECTED_HOLE_DRAWING_MODE)
            ' Both flags are derived from the mode, so every mode change must notify all three
            ' names.
            OnPropertyChanged(PI_IS_COLOR_BY_BLAST_SELECTED)
            OnPropertyChanged(PI_IS_COLOR_BY_EXPLOSIVE_SELECTED)
        End Set
    End Property

    Public Const PI_BY_EXPLOSIVE_DISPLAY_STYLE = "ColorHolesByExplosiveSettings"
    Private _colorHolesByExplosiveDrawingSettings As RingsetHolesColoredByExplosiveDrawingSettings
    Public Property ColorHolesByExplosiveSettings As RingsetHolesColoredByExplosiveDrawingSettings
        Get
            If _colorHolesByExplosiveDrawingSettings Is Nothing Then
                ' Creation goes through the setter, so the first read also raises PropertyChanged
                ' for this property.
                Me.ColorHolesByExplosiveSettings = New RingsetHolesColoredByExplosiveDrawingSettings
            End If

            Return _colorHolesByExplosiveDrawingSettings
        End Get
        Set(value As RingsetHolesColoredByExplosiveDrawingSettings)
            ' Object.Equals handles Nothing on either side; an equal value changes nothing and
            ' raises nothing.
            If Object.Equals(value, _colorHolesByExplosiveDrawingSettings) Then Return

            _colorHolesByExplosiveDrawingSettings = value

            OnPropertyChanged(PI_BY_EXPLOSIVE_DISPLAY_STYLE)
        End Set
    End Property
    Public Const PI_MULTI_BLAST_HOLE_DRAWING_SETTINGS = "MultiBlastHoleDrawingSettings"
    Private _MultiBlastHoleDrawingSettings As RingsetHolesColoredByMultiBlastDrawingSettings
    Public Property MultiBlastHoleDrawingSettings As RingsetHolesColoredByMultiBlastDrawingSettings
        Get
            If _MultiBlastHoleDrawingSettings Is Nothing Then
                Me.MultiBlastHoleDrawingSettings = New RingsetHolesColoredByMultiBlastDrawingSettings
            End If

            Return _MultiBlastHoleDrawingSettings
        End Get
        Set(value As RingsetHolesColoredByMultiBlastDrawingSettings)
            If Object.Equals(value, _MultiBlastHoleDrawingSettings) Then Return

            If _MultiBlastHoleDrawingSettings IsNot Nothing Then
                ' The old child is detached first so it no longer raises change notices on this
                ' object after being replaced.
                RemoveHandler _MultiBlastHoleDrawingSettings.PropertyChanged, AddressOf OnBlastHoleDrawingSettingsPropertyChanged
            End If

            _MultiBlastHoleDrawingSettings = value

            If _MultiBlastHoleDrawingSettings IsNot Nothing Then
                AddHandler _MultiBlastHoleDrawingSettings.PropertyChanged, AddressOf OnBlastHoleDrawingSettingsPropertyChanged
            End If

            OnPropertyChanged(PI_MULTI_BLAST_HOLE_DRAWING_SETTINGS)
        End Set
    End Property

    Private Sub OnBlastHoleDrawingSettingsPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        ' Any change inside the child, whatever its property name, is reported as a change of the
        ' whole MultiBlastHoleDrawingSettings property.
        OnPropertyChanged(PI_MULTI_BLAST_HOLE_DRAWING_SETTINGS)
    End Sub

    Public Const PI_SHOW_DISABLED_HOLES = "ShowDisabledHoles"
    Private _showDisabledHoles As Boolean

    Public Property ShowDisabledHoles As Boolean
        Get
            Return _showDisabledHoles
        End Get
        Set(value As Boolean)
            If _showDisabledHoles = value Then Return
            _showDisabledHoles = value

            ' Reading these properties creates either child that does not exist yet before the
            ' value is written into it.
            ColorHolesByExplosiveSettings.ShowDisabledHoles = value
            MultiBlastHoleDrawingSettings.ShowDisabledHoles = value
            OnPropertyChanged(PI_SHOW_DISABLED_HOLES)
        End Set
    End Property

    Public Function Clone() As RingsetHolesDisplaySettings
        ' Initializers run in order, so ShowDisabledHoles is written last and overwrites the
        ' cloned children's flags. A new instance starts with False, so copying True reaches the
        ' children, while copying False returns early and leaves the children's cloned flags as
        ' they were.
        Return New RingsetHolesDisplaySettings With {.ColorHolesByExplosiveSettings = ColorHolesByExplosiveSettings.Clone(), _
                                                     .MultiBlastHoleDrawingSettings = MultiBlastHoleDrawingSettings.Clone(), .SelectedHoleDrawingMode = SelectedHoleDrawingMode, _
                                                     .ShowDisabledHoles = ShowDisabledHoles}
    End Function

    Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        Return Clone()
    End Function

    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
        Dim src As RingsetHolesDisplaySettings = TryCast(item, RingsetHolesDisplaySettings)
        ' Any item that is not this type, including Nothing, is ignored.
        If src Is Nothing Then Return

        ' The children are loaded in place, so their references and the relay handler on the
        ' multi-blast child stay the same.
        ColorHolesByExplosiveSettings.Load(src.ColorHolesByExplosiveSettings)
        MultiBlastHoleDrawingSettings.Load(src.MultiBlastHoleDrawingSettings)
        SelectedHoleDrawingMode = src.SelectedHoleDrawingMode
        ' Applied last; it only overrides the children's loaded flags when it differs from this
        ' object's current value.
        ShowDisabledHoles = src.ShowDisabledHoles
    End Sub
End Class
