' Holds the inputs of a unit charge calculation (hole diameter, burden, explosive and rock) and
' keeps a derived unit charge result in step with them. Each setter ignores a value equal to the
' current one. Otherwise it stores the value, rebuilds whatever depends on it, reruns
' UpdateCalculations and raises a change notification. UpdateCalculations builds the unit charge
' from the current fields and replaces it with Nothing when any validation check fails. The helper
' objects for validation, read-only properties and results are each created lazily on first access
' and then kept for the life of the controller.
Imports UUBase
Imports UUBase.Common.Core
Imports UUBase.Common.Math
Imports UUBase.Extensions
Imports UUBase.Common.Core.Break


Public Class UnitChargeLengthController
    Inherits AbstractCalculatorController
    Public Shared Title As String = My.Resources.UI_Strings.str_Unit_Charge

    Public Sub New()
    End Sub

    ''' <summary>The calculator as a saved workbook kept it.</summary>
    Public Sub New(holeDiameter As Double, burden As Double, explosive As Explosive, rock As Rock, comments As String, name As String)
        Me.HoleDiameter = holeDiameter
        Me.Burden = burden
        Me.SelectedExplosive = explosive
        Me.SelectedRock = rock
        Me.Comments = comments
        Me.Name = name
    End Sub

    Private _holeDiameter As Double
    ''' <summary>
    ''' Passed to OnPropertyChanged as the name of the property that changed.
    ''' </summary>
    Public Const PI_HOLE_DIAMETER As String = "HoleDiameter"

    Public Property HoleDiameter() As Double
        Get
            Return _holeDiameter
        End Get

        Set(value As Double)
            If (value.EffectivelyEquals(_holeDiameter)) Then Return

            _holeDiameter = value
            ' Update Unit Charge for changes in hole diameter 
            LoadedExplosive = LoadedExplosiveFactory.ConstructLoadedExplosive(_selectedExplosive, _holeDiameter)
            UpdateCalculations()
            OnPropertyChanged(PI_HOLE_DIAMETER)
        End Set
    End Property

    Private _burden As Double
    Public Const PI_BURDEN As String = "Burden"

    Public Property Burden() As Double
        Get
            Return _burden
        End Get

        Set(value As Double)
            If value.EffectivelyEquals(_burden) Then Return

            _burden = value
            UpdateCalculations()
            OnPropertyChanged(PI_BURDEN)
        End Set
    End Property

    Private _acceptableSonicRange As Double
    Public Const PI_ACCEPTABLE_SONIC_RANGE As String = "AcceptableSonicRange"

    Public Property AcceptableSonicRange() As Double
        Get
            Return _acceptableSonicRange
        End Get

        Set(value As Double)
            If value.EffectivelyEquals(_acceptableSonicRange) Then
                Return
            End If

            _acceptableSonicRange = value
            UpdateCalculations()
            OnPropertyChanged(PI_ACCEPTABLE_SONIC_RANGE)
        End Set
    End Property

#Region "Selected Explosive/Controllers"

    Protected _selectedExplosive As Explosive
    Public Const PI_SELECTED_EXPLOSIVE As String = "SelectedExplosive"

    Public Property SelectedExplosive() As Explosive
        Get
            Return _selectedExplosive
        End Get
        Set(ByVal value As Explosive)
            If (Object.Equals(_selectedExplosive, value)) Then Return

            _selectedExplosive = value
            ' Setting LoadedExplosive also updates ExplosiveProperties from the loaded explosive
            ' when it changed. The next line then updates ExplosiveProperties from the selected
            ' explosive, so both updates run in that order.
            LoadedExplosive = LoadedExplosiveFactory.ConstructLoadedExplosive(_selectedExplosive, _holeDiameter)
            ExplosiveProperties.Update(_selectedExplosive)
            UpdateCalculations()
            OnPropertyChanged(PI_SELECTED_EXPLOSIVE)
        End Set
    End Property

    Private _loadedExplosive As Break.LoadedExplosive
    Public Const PI_LOADED_EXPLOSIVE As String = "LoadedExplosive"

    Public Property LoadedExplosive() As Break.LoadedExplosive
        Get
            Return _loadedExplosive
        End Get
        Private Set(value As Break.LoadedExplosive)
            ' The setter is private, so LoadedExplosive changes only when the diameter or
            ' explosive changes, or in Clear.
            If (Object.Equals(_loadedExplosive, value)) Then Return

            _loadedExplosive = value
            ExplosiveProperties.Update(_loadedExplosive)
            OnPropertyChanged(PI_LOADED_EXPLOSIVE)
        End Set
    End Property

    Private _explosiveProperties As ExplosiveReadonlyController
    Public ReadOnly Property ExplosiveProperties As ExplosiveReadonlyController
        Get
            If (_explosiveProperties Is Nothing) Then _explosiveProperties = New ExplosiveReadonlyController()
            Return _explosiveProperties
        End Get
    End Property

    Private _selectedRock As Rock
    Public Property SelectedRock() As Rock
        Get
            Return _selectedRock
        End Get
        Set(ByVal value As Rock)
            If (Object.Equals(_selectedRock, value)) Then Return

            _selectedRock = value
            ' Refreshed before UpdateCalculations, which reads SelectedRock directly.
            SelectedRockProperties.Update(_selectedRock)
            UpdateCalculations()
        End Set
    End Property

    Private _selectedRockProperties As RockReadonlyController
    Public ReadOnly Property SelectedRockProperties As RockReadonlyController
        Get
            If (_selectedRockProperties Is Nothing) Then _selectedRockProperties = New RockReadonlyController()
            Return _selectedRockProperties
        End Get
    End Property

#End Region

#Region "Read Only Values"

    Private _unitChargeValues As UnitChargeCalculatedValues
    Public ReadOnly Property UnitChargeValues As UnitChargeCalculatedValues
        Get
            If (_unitChargeValues Is Nothing) Then _unitChargeValues = New UnitChargeCalculatedValues()
            Return _unitChargeValues
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Writes the fields directly so that no setter's early return or recalculation runs partway
    ''' through. NaN marks the numeric inputs as unset. One recalculation and the change
    ''' notifications follow once everything is reset. LoadedExplosive goes through its setter and
    ''' raises its own notification.
    ''' </summary>
    Public Sub Clear()
        _holeDiameter = Double.NaN
        _selectedExplosive = Nothing
        _selectedRock = Nothing
        _burden = Double.NaN
        _comments = String.Empty
        LoadedExplosive = LoadedExplosiveFactory.ConstructLoadedExplosive(_selectedExplosive, _holeDiameter)
        ExplosiveProperties.Update(_selectedExplosive)
        SelectedRockProperties.Update(_selectedRock)

        UpdateCalculations()

        OnPropertyChanged(PI_BURDEN)
        OnPropertyChanged(PI_HOLE_DIAMETER)
        OnPropertyChanged(PI_COMMENTS)
        OnPropertyChanged(PI_SELECTED_EXPLOSIVE)
    End Sub

    Public Overrides Sub UpdateCalculations()
        ' The unit charge is built from a pattern with 0 as its second argument, before validation
        ' runs. A failed check below discards it.
        Dim unitCharge As Break.UnitCharge = UnitChargeFactory.ConstructUnitCharge(New BasicPattern(_holeDiameter, 0, _burden), SelectedRock, LoadedExplosive)
        ' Every check must pass: the explosive, the rock, and the hole diameter judged against the
        ' selected explosive. For example, with a valid rock but no explosive selected,
        ' UnitChargeValues receives Nothing.
        If (Not (ExplosiveValidation.isValid(SelectedExplosive, False) AndAlso RockValidation.isValid(SelectedRock, False) AndAlso HoleDiameterValidationObject.isValid(HoleDiameter, SelectedExplosive))) Then
            unitCharge = Nothing
        End If
        UnitChargeValues.UpdateUnitChargeValues(unitCharge)
        ' The base class runs only after UnitChargeValues holds the new result.
        MyBase.UpdateCalculations()
    End Sub

#Region " Validation "

    Private _explosiveValidation As ExplosiveValidationObject
    Public ReadOnly Property ExplosiveValidation As ExplosiveValidationObject
        Get
            If (_explosiveValidation Is Nothing) Then _explosiveValidation = New ExplosiveValidationObject()
            Return _explosiveValidation
        End Get
    End Property

    ''' <summary>
    ''' Returns String.Empty when the validator reports nothing. Otherwise it wraps the message in
    ''' the bullet text with a hint to return to the database.
    ''' </summary>
    Public Function getExplosiveErrorMessage() As String
        Dim msg As String = ExplosiveValidation.getErrorMessage(SelectedExplosive, True)
        If (String.IsNullOrEmpty(msg)) Then
            Return String.Empty
        End If
        Return String.Format(My.Resources.UI_Strings.str_BullText, msg, My.Resources.UI_Strings.str_Return_to_the_database_to_update_the1)
    End Function

    Public Function isExplosiveValid() As Boolean
        ' Passes False here, while getExplosiveErrorMessage passes True to the same validator.
        Return ExplosiveValidation.isValid(SelectedExplosive, False)
    End Function

    Private _rockValidation As RockValidationObject
    Public ReadOnly Property RockValidation As RockValidationObject
        Get
            ' The seven flags are fixed when the validator is first created and apply to every
            ' later check.
            If (_rockValidation Is Nothing) Then _rockValidation = New RockValidationObject(True, True, True, True, False, False, False)
            Return _rockValidation
        End Get
    End Property

    Public Function getRockErrorMessage() As String
        Dim msg As String = RockValidation.getErrorMessage(SelectedRock, True)
        If (String.IsNullOrEmpty(msg)) Then
            Return String.Empty
        End If
        ' Uses a different resource string for the database hint than the explosive message.
        Return String.Format(My.Resources.UI_Strings.str_BullText, msg, My.Resources.UI_Strings.str_Return_to_the_database_to_update_the)
    End Function

    Public Function isRockValid() As Boolean
        Return RockValidation.isValid(SelectedRock, False)
    End Function

#End Region

    Public Overloads Function IsDataEquivalent(other As UnitChargeLengthController) As Boolean
        If (TypeOf other Is UnitChargeLengthController AndAlso other IsNot Nothing) Then
            If (Me Is other) Then Return True
            ' The Xor is True when exactly one side has no explosive, which makes the two unequal.
            ' If both are Nothing, the comparison goes on to the next field. If both are set,
            ' Equals decides.
            If Not ((SelectedExplosive Is Nothing) Xor (other.SelectedExplosive Is Nothing)) Then
                If Not (SelectedExplosive Is Nothing OrElse SelectedExplosive.Equals(other.SelectedExplosive)) Then Return False
            Else
                Return False
            End If

            If Not ((SelectedRock Is Nothing) Xor (other.SelectedRock Is Nothing)) Then
                If Not (SelectedRock Is Nothing OrElse SelectedRock.Equals(other.SelectedRock)) Then Return False
            Else
                Return False
            End If

            If Not DoubleExtensions.EffectivelyEquals(HoleDiameter, other.HoleDiameter) Then Return False
            If Not DoubleExtensions.EffectivelyEquals(Burden, other.Burden) Then Return False
            ' VB string comparison treats Nothing and String.Empty as equal here.
            If Comments <> other.Comments Then Return False
            Return True
        Else
            Return False
        End If
    End Function

    Public Overrides ReadOnly Property IsEmpty As Boolean
        Get
            ' A new instance has zero hole diameter and burden and no explosive or rock, so the
            ' controller counts as empty only when its data matches those defaults. Values left
            ' behind by Clear are NaN, not zero.
            Return IsDataEquivalent(New UnitChargeLengthController)
        End Get
    End Property

End Class
