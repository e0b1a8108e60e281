Imports UUBase.Common.Core

''' <summary>
''' The first step of the blast design workflow: the rock and the explosive, the rock's strength
''' range and the site's vibration attenuation constants (K and B) the later steps start from.
''' </summary>
Public Class DefineInputsController
    Inherits AbstractCalculatorController

    ''' <summary>
    ''' Leaves K and B at 0 and the rock and explosive at Nothing, so IsEmpty is True until one of
    ''' them is set.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns through the properties, so each value that differs from its default raises
    ''' PropertyChanged. A 0 or Nothing argument matches the field's default, hits the early return
    ''' and raises nothing.
    ''' </summary>
    Public Sub New(kValue As Double, bValue As Double, selectedRockTypeIndex As Integer, selectedRockStrengthRangeValue As Double,
                   selectedRock As Rock, selectedExplosive As Explosive, comments As String)
        Me.KValue = kValue
        Me.BValue = bValue
        Me.SelectedRockTypeIndex = selectedRockTypeIndex
        Me.SelectedRockStrengthRangeValue = selectedRockStrengthRangeValue
        Me.SelectedRock = selectedRock
        Me.SelectedExplosive = selectedExplosive
        Me.Comments = comments
    End Sub

    Private _kValue As Double
    Public Property KValue As Double
        Get
            Return _kValue
        End Get
        Set(value As Double)
            ' An exact Double comparison: only a changed value is stored and announced. NaN never
            ' equals itself, so assigning NaN again still raises the event each time.
            If _kValue = value Then Return
            _kValue = value
            OnPropertyChanged(NameOf(KValue))
        End Set
    End Property

    Private _bValue As Double
    Public Property BValue As Double
        Get
            Return _bValue
        End Get
        Set(value As Double)
            If _bValue = value Then Return
            _bValue = value
            OnPropertyChanged(NameOf(BValue))
        End Set
    End Property

    Private _selectedRockTypeIndex As Integer
    Public Property SelectedRockTypeIndex As Integer
        Get
            Return _selectedRockTypeIndex
        End Get
        Set(value As Integer)
            If _selectedRockTypeIndex = value Then Return
            _selectedRockTypeIndex = value
            OnPropertyChanged(NameOf(SelectedRockTypeIndex))
        End Set
    End Property

    Private _selectedRockStrengthRangeValue As Double
    Public Property SelectedRockStrengthRangeValue As Double
        Get
            Return _selectedRockStrengthRangeValue
        End Get
        Set(value As Double)
            If _selectedRockStrengthRangeValue = value Then Return
            _selectedRockStrengthRangeValue = value
            OnPropertyChanged(NameOf(SelectedRockStrengthRangeValue))
        End Set
    End Property

    Private _selectedRock As Rock
    Public Property SelectedRock As Rock
        Get
            Return _selectedRock
        End Get
        Set(value As Rock)
            ' When both are set, Object.Equals defers to the instance's own Equals. A distinct
            ' Rock that compares equal to the stored one therefore does not replace it and raises
            ' nothing.
            If Object.Equals(_selectedRock, value) Then Return
            _selectedRock = value
            OnPropertyChanged(NameOf(SelectedRock))
        End Set
    End Property

    Private _selectedExplosive As Explosive
    Public Property SelectedExplosive As Explosive
        Get
            Return _selectedExplosive
        End Get
        Set(value As Explosive)
            If Object.Equals(_selectedExplosive, value) Then Return
            _selectedExplosive = value
            OnPropertyChanged(NameOf(SelectedExplosive))
        End Set
    End Property

    ''' <summary>Nothing chosen yet: no rock, no explosive and no attenuation constants.</summary>
    Public Overrides ReadOnly Property IsEmpty As Boolean
        Get
            ' All four checks must hold. The type index, the strength range value and the comments
            ' are not looked at. For example, K = 0 and B = 0 with a rock chosen gives False, and
            ' K = 0.0001 alone also gives False.
            Return _selectedRock Is Nothing AndAlso _selectedExplosive Is Nothing AndAlso _kValue = 0 AndAlso _bValue = 0
        End Get
    End Property

End Class
