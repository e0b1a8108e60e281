' Provides the base control for choosing the display unit of one kind of physical quantity, and a
' factory that picks the matching selector for a given unit converter. Assigning SelectedUnitIndex
' stores the index and raises UnitSelected with it, so a subclass reports a user's choice simply
' by assigning the property. Subclasses override UpdateValues to refresh their captions from a
' converter and a base value. The factory checks converter types one after another and returns
' Nothing when none matches.
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Math

<System.ComponentModel.LicenseProvider(GetType(LanvoRix.LicenseProviderExipre))> _
Partial Public Class AbstractUnitSelectorControl
    Inherits System.Windows.Forms.UserControl

    <System.ComponentModel.LicenseProvider(GetType(LanvoRix.LicenseProviderExipre))> _
    Partial Public Class UnitSelectedEventArg
        Inherits EventArgs

        ''' <summary>
        ''' Index of the unit the user chose, as assigned to SelectedUnitIndex on the sending
        ''' control.
        ''' </summary>
        Public Property UnitIndex As Integer

        Public Sub New(ByVal unitIndex As Integer)
            Me.UnitIndex = unitIndex
        End Sub

        ''' <summary>
        ''' Runs LicenseManager.Validate once, before the type is first used; if no valid license is
        ''' granted it throws, and the type cannot be used.
        ''' </summary>
        Shared Sub New()
            System.ComponentModel.LicenseManager.Validate(GetType(UnitSelectedEventArg))
        End Sub

    End Class

    ''' <summary>
    ''' Raised by every assignment to SelectedUnitIndex, carrying the new index.
    ''' </summary>
    Public Event UnitSelected(ByVal sender As Object, ByVal e As UnitSelectedEventArg)


    Private _selectedIndex As Integer

    Shared Sub New()
        System.ComponentModel.LicenseManager.Validate(GetType(AbstractUnitSelectorControl))
    End Sub

    Public Property SelectedUnitIndex As Integer
        Get
            Return _selectedIndex
        End Get
        Set(value As Integer)
            ' There is no range check and no comparison with the old value, so assigning the same
            ' index again still raises UnitSelected.
            _selectedIndex = value
            RaiseEvent UnitSelected(Me, New UnitSelectedEventArg(_selectedIndex))
        End Set
    End Property

    ''' <summary>
    ''' The base implementation does nothing, so it is safe to call on any selector whether or not
    ''' the subclass overrides it.
    ''' </summary>
    Public Overridable Sub UpdateValues(ByVal unit_converter As UnitConverter, ByVal base_value As Double)

    End Sub

    ''' <summary>
    ''' Example: a TemperatureConverter yields a new TemperatureUnitSelectorControl. Nothing, or a
    ''' converter type not listed here, fails every test and returns Nothing, so callers must check
    ''' the result.
    ''' </summary>
    Public Shared Function GetTypedUnitSelectorControl(ByVal unitConverter As UnitConverter) As AbstractUnitSelectorControl
        Dim retcont As AbstractUnitSelectorControl = Nothing

        ' The first matching branch wins. If one listed converter type derives from another, the
        ' order of these tests decides which selector is built.
        If TypeOf unitConverter Is LengthConverter Then
            retcont = New LengthUnitSelectorControl

        ElseIf TypeOf unitConverter Is VelocityConverter Then
            retcont = New VelocityUnitSelectorControl

        ElseIf TypeOf unitConverter Is PressureConverter Then
            retcont = New PressureUnitSelectorControl

        ElseIf TypeOf unitConverter Is PowderFactorConverter Then
            retcont = New PowderFactorUnitSelectorControl

        ElseIf TypeOf unitConverter Is DensityConverter Then
            retcont = New DensityUnitSelectorControl

        ElseIf TypeOf unitConverter Is HyperbolicPowderFactorByVolumeConverter Then
            retcont = New HyperbolicPowerFactorByVolumeUnitSelectorControl

        ElseIf TypeOf unitConverter Is EnergyConverter Then
            retcont = New EnergyUnitSelectorControl

        ElseIf TypeOf unitConverter Is SpecificVolumeConverter Then
            retcont = New SpecificVolumeUnitSelectorControl

        ElseIf TypeOf unitConverter Is WeightConverter Then
            retcont = New WeightUnitSelectorControl

        ElseIf TypeOf unitConverter Is TemperatureConverter Then
            retcont = New TemperatureUnitSelectorControl
        ElseIf TypeOf unitConverter Is WeightEnergyConverter Then
            retcont = New WeightEnergyUnitSelectorControl
        ElseIf TypeOf unitConverter Is HyperbolicEnergyFactorByMassConverter Then
            retcont = New HyperbolicEnergyFactorByMassUnitSelectorControl
        ElseIf TypeOf unitConverter Is BulkEnergyConverter Then
            retcont = New BulkEnergyUnitSelectorControl
        ElseIf TypeOf unitConverter Is VolumeConverter Then
            retcont = New VolumeUnitSelectorControl
        ElseIf TypeOf unitConverter Is TimeConverter Then
            retcont = New TimeUnitSelectorControl
        ElseIf TypeOf unitConverter Is LinearMassDensityConverter Then
            retcont = New LinearMassDensityUnitSelectorControl
        ElseIf TypeOf unitConverter Is AreaConverter Then
            retcont = New AreaUnitSelectorControl
        ElseIf TypeOf unitConverter Is AngleConventionConverter Then
            retcont = New AngleConventionUnitSelectorControl

        ElseIf TypeOf unitConverter Is SphericalScaledDistanceConverter Then
            retcont = New SphericalScaledDistanceSelectorControl

        ElseIf TypeOf unitConverter Is PercentConverter Then
            retcont = New PercentUnitSelectorControl

        ElseIf TypeOf unitConverter Is SphericalScaledDistanceByEnergyConverter Then
            retcont = New SphericalScaledDistanceByEnergySelectorControl

        ElseIf TypeOf unitConverter Is CylindricalScaledDistanceConverter Then
            retcont = New CylindricalScaledDistanceSelectorControl

        ElseIf TypeOf unitConverter Is CylindricalScaledDistanceByEnergyConverter Then
            retcont = New CylindricalScaledDistanceByEnergySelectorControl

        ElseIf TypeOf unitConverter Is ForceSecondUnitConverter Then
            retcont = New ForceSecondUnitSelectorControl
        End If

        Return retcont

    End Function

End Class
