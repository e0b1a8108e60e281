' Holds the timing manager's settings as one bindable object: a grid settings part, a view
' settings part and a flag for showing unavailable holes. Both parts are created on first read,
' and the flag is pushed into each of them whenever it changes. Clone builds an independent copy,
' Load copies values into the existing parts, and DefaultValue fills a new instance from each
' part's defaults.
Option Explicit On
Imports System.ComponentModel
Imports UUBase.Common.Core.Interfaces

Public Class TimingManagerSettings
    Implements IBindableObject
    Implements INotifyPropertyChanged
#Region "Property Changed"


    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(str))
    End Sub
#End Region
    Private _gridSettings As TimingGridSettings
    Public Const PI_GRID_SETTINGS As String = "GridSettings"
    Public Property GridSettings As TimingGridSettings
        Get
            ' Creating through the property setter means the first read also raises
            ' PropertyChanged for GridSettings.
            If _gridSettings Is Nothing Then Me.GridSettings = New TimingGridSettings
            Return _gridSettings
        End Get
        Set(value As TimingGridSettings)
            ' Assigning the same instance or an equal value raises no event.
            If Object.Equals(value, _gridSettings) Then Return
            _gridSettings = value
            Me.OnPropertyChanged(PI_GRID_SETTINGS)
        End Set
    End Property
    Private _viewSettings As TimingViewSettings
    Public Const PI_VIEW_SETTINGS As String = "ViewSettings"
    Public Property ViewSettings As TimingViewSettings
        Get
            If _viewSettings Is Nothing Then Me.ViewSettings = New TimingViewSettings
            Return _viewSettings
        End Get
        Set(value As TimingViewSettings)
            If Object.Equals(value, _viewSettings) Then Return
            _viewSettings = value
            Me.OnPropertyChanged(PI_VIEW_SETTINGS)
        End Set
    End Property

    Private _showUnavailableHoles As Boolean
    Public Const PI_SHOW_UNAVAILABLE_HOLES As String = "ShowUnavailableHoles"
    Public Property ShowUnavailableHoles As Boolean
        Get
            Return _showUnavailableHoles
        End Get
        Set(value As Boolean)
            If _showUnavailableHoles = value Then Return
            _showUnavailableHoles = value
            ' Reading GridSettings and ViewSettings here may create them, and the flag is mirrored
            ' in both so the grid and the drawing agree.
            GridSettings.ShowDisabledHoles = _showUnavailableHoles
            ViewSettings.HoleDrawingSettings.ShowDisabledHoles = _showUnavailableHoles
            Me.OnPropertyChanged(PI_SHOW_UNAVAILABLE_HOLES)
        End Set
    End Property

    ''' <summary>
    ''' Writes the backing fields directly, so the copy raises no events and its nested parts come
    ''' from their own Clone methods.
    ''' </summary>
    Public Function Clone() As TimingManagerSettings
        Return New TimingManagerSettings With
        {
            ._gridSettings = Me.GridSettings.Clone,
            ._viewSettings = Me.ViewSettings.Clone,
            ._showUnavailableHoles = Me.ShowUnavailableHoles
        }
    End Function

    Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        Return Me.Clone
    End Function
    ''' <summary>
    ''' Objects of any other type are ignored, and values are loaded into the existing nested
    ''' instances, so references already held to them stay valid.
    ''' </summary>
    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
        Dim input As TimingManagerSettings = TryCast(item, TimingManagerSettings)
        If input Is Nothing Then Return
        Me.GridSettings.Load(input.GridSettings)
        Me.ViewSettings.Load(input.ViewSettings)
        ' Goes through the setter and is applied after the nested loads; when the value differs it
        ' is pushed into both parts again.
        Me.ShowUnavailableHoles = input.ShowUnavailableHoles
    End Sub

    ''' <summary>
    ''' The flag keeps its Boolean default of False; only the two nested parts receive their own
    ''' defaults.
    ''' </summary>
    Public Shared Function DefaultValue() As TimingManagerSettings
        Dim result As New TimingManagerSettings
        result.ViewSettings.Load(TimingViewSettings.DefaultValue)
        result.GridSettings.Load(TimingGridSettings.DefaultValue)
        Return result
    End Function
End Class
