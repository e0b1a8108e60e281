' A dialog for editing one rock's properties. Density, Young's modulus, Poisson's ratio and the
' two static strengths are editable inputs, and every other box shows a value read back from the
' rock. When an input box is validated, the form writes the inputs into the rock, converts modulus
' and ratio into wave velocities, and has the rock recalculate before all boxes are refreshed.
' Every box is listed in one collection, so switching between base and target units reaches all of
' them.
Imports System.ComponentModel
Imports UUBase.Common.Math.Units
Imports CalteNor.Common.Databinding

Namespace DBAdmin.Calculators
    Public Class ModulusRockCalculatorForm
        Inherits ChildFormSuperClass
        Implements IBaseOrTargetUnit
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Holds every box that follows the form's unit mode, including the two that get no
        ''' converter.
        ''' </summary>
        Private _unitList As List(Of IBaseOrTargetUnit)
        Private _bindingController As RecursiveDataBindingController
        Private _rock As UUBase.Common.Core.Rock
        ''' <summary>
        ''' Matches the name passed to OnPropertyChanged when Rock changes.
        ''' </summary>
        Public Const PI_ROCK As String = "Rock"
        Public Property Rock As UUBase.Common.Core.Rock
            Get
                Return _rock
            End Get
            Set(value As UUBase.Common.Core.Rock)
                ' Compares references, so assigning the same instance raises no change event.
                If _rock Is value Then Exit Property
                _rock = value
                OnPropertyChanged(NameOf(Rock))
            End Set
        End Property

        ''' <summary>
        ''' Works on the given rock (the caller passes a copy): its density, Young's modulus,
        ''' Poisson's ratio and static strengths are the inputs, the wave velocities and the other
        ''' moduli follow from them.
        ''' </summary>
        Public Sub New(ByVal globalSettings As GlobalSettings, ByVal rock As UUBase.Common.Core.Rock)
            InitializeComponent()
            _global = globalSettings
            Me.Rock = rock
            ' Must exist before the SetUnits calls, which append to it.
            _unitList = New List(Of IBaseOrTargetUnit)
            SetUnits(New VelocityConverter(Velocity.Unit.m_s, Velocity.Unit.ft_s), PWaveVelocityTextbox, SWaveVelocityTextbox, CrackVelocityTextbox)
            SetUnits(New DensityConverter(Density.Unit.g_cc, Density.Unit.PoundPerCubicFoot), DensityTextbox)
            SetUnits(New PressureConverter(Pressure.Unit.MPa, Pressure.Unit.psi), StaticCompressiveStrengthTextbox, StaticTensileStrengthTextbox,
                     InsituCompressiveStrengthTextbox, InsituTensileStrengthTextbox, DynamicCompressiveStrengthTextbox, DynamicTensileStrengthTextbox)
            SetUnits(New PressureConverter(Pressure.Unit.GPa, Pressure.Unit.Mpsi), YoungsModulusTextbox, BulkModulusTextbox, ShearModulusTextbox)
            _unitList.AddRange({PoissonsRatioTextbox, FractureIndexTextbox})
            ' Overrides the True that SetUnits gave each box, once the sync below runs.
            _baseUnits = _global.ActiveProject.Metric
            SyncToBaseOrTargetUnit()
            ' Only these five boxes trigger a recalculation; the other boxes are only ever written
            ' by ShowRockValues.
            For Each box In {DensityTextbox, YoungsModulusTextbox, PoissonsRatioTextbox, StaticCompressiveStrengthTextbox, StaticTensileStrengthTextbox}
                AddHandler box.Validated, AddressOf InputValidated
            Next
            ShowRockValues()
        End Sub

        Private Sub SetUnits(converter As UnitConverter, ParamArray textboxes() As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox)
            For Each textbox In textboxes
                textbox.DisplayBaseUnits = True
                ' Each box gets its own clone, so no converter instance is shared between boxes.
                textbox.Units = CType(converter.Clone(), UnitConverter)
                _unitList.Add(textbox)
            Next
        End Sub

        ''' <summary>
        ''' The wave velocities of an elastic rock of this density, Young's modulus (GPa) and
        ''' Poisson's ratio: Vs² = G/ρ and Vp² = (K + 4G/3)/ρ, with G = E/2(1+ν) and K = E/3(1-2ν).
        ''' Nothing when the inputs describe no such rock.
        ''' </summary>
        Public Shared Function WaveVelocities(density As Double, youngsModulus As Double, poissonsRatio As Double) As Tuple(Of Double, Double)
            ' Density at zero, ratio at 0.5 (bulk modulus denominator) or at -1 (shear modulus
            ' denominator) would divide by zero. Example: ρ 2.5, E 50, ν 0.25 gives Vp ≈ 4899 m/s
            ' and Vs ≈ 2828 m/s.
            If Not (density > 0 AndAlso youngsModulus > 0 AndAlso poissonsRatio > -1 AndAlso poissonsRatio < 0.5) Then Return Nothing
            ' Scales from g/cc and GPa, the first units given to those converters, into kg/m³ and
            ' Pa, so the velocities come out in m/s.
            Dim rho = density * 1000.0
            Dim e = youngsModulus * 1000000000.0
            Dim g = e / (2 * (1 + poissonsRatio))
            Dim k = e / (3 * (1 - 2 * poissonsRatio))
            Return Tuple.Create(System.Math.Sqrt((k + 4.0 / 3.0 * g) / rho), System.Math.Sqrt(g / rho))
        End Function

        ''' <summary>
        ''' Takes the inputs into the rock, works out the wave velocities and what follows from
        ''' them, and shows the result.
        ''' </summary>
        Private Sub InputValidated(sender As Object, e As EventArgs)
            ' The rock is edited in place on each validation, so Cancel does not undo these
            ' changes.
            Rock.DensityDataSet.TrySetValue(DensityTextbox.Value)
            Rock.StaticCompressiveStrength = StaticCompressiveStrengthTextbox.Value
            Rock.StaticTensileStrength = StaticTensileStrengthTextbox.Value
            ' Young's modulus and Poisson's ratio are not stored on the rock directly; they reach
            ' it only through these velocities.
            Dim velocities = WaveVelocities(DensityTextbox.Value, YoungsModulusTextbox.Value, PoissonsRatioTextbox.Value)
            ' If the inputs are out of range, the rock keeps its previous velocities.
            If velocities IsNot Nothing Then
                Rock.PWaveVelocityDataSet.TrySetValue(velocities.Item1)
                Rock.SWaveVelocityDataSet.TrySetValue(velocities.Item2)
            End If
            UUBase.Common.Core.Rock.UpdateCalculations(Rock)
            ' Overwrites all boxes, including the inputs, with the rock's values after
            ' recalculation.
            ShowRockValues()
        End Sub

        Private Sub ShowRockValues()
            PWaveVelocityTextbox.Value = Rock.PWaveVelocity
            SWaveVelocityTextbox.Value = Rock.SWaveVelocity
            CrackVelocityTextbox.Value = Rock.CrackVelocity
            DensityTextbox.Value = Rock.Density
            StaticCompressiveStrengthTextbox.Value = Rock.StaticCompressiveStrength
            StaticTensileStrengthTextbox.Value = Rock.StaticTensileStrength
            InsituCompressiveStrengthTextbox.Value = Rock.InsituCompressiveStrength
            InsituTensileStrengthTextbox.Value = Rock.InsituTensileStrength
            DynamicCompressiveStrengthTextbox.Value = Rock.DynamicCompressiveStrength
            DynamicTensileStrengthTextbox.Value = Rock.DynamicTensileStrength
            YoungsModulusTextbox.Value = Rock.YoungsModulus
            BulkModulusTextbox.Value = Rock.BulkModulus
            ShearModulusTextbox.Value = Rock.ShearModulus
            PoissonsRatioTextbox.Value = Rock.PoissonsRatio
            FractureIndexTextbox.Value = Rock.FractureIndex
        End Sub

        Private Sub okButton_Click(sender As Object, e As EventArgs) Handles okButton.Click
            ' The caller reads this result to decide what to do with the edited rock.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End Sub

        Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End Sub

        Private _baseUnits As Boolean
        Public Const PI_DISPLAYBASEUNITS As String = "DisplayBaseUnits"
        Public Property DisplayBaseUnits As Boolean Implements IBaseOrTargetUnit.DisplayBaseUnits
            Get
                Return _baseUnits
            End Get
            Set(ByVal value As Boolean)
                ' Skipping an unchanged value avoids re-syncing every box and raising a redundant
                ' event.
                If _baseUnits = value Then Return

                _baseUnits = value
                SyncToBaseOrTargetUnit()
                OnPropertyChanged(NameOf(DisplayBaseUnits))
            End Set
        End Property
        'Sync all binding componets to the unit state
        Private Sub SyncToBaseOrTargetUnit()
            For Each unit In _unitList
                unit.DisplayBaseUnits = _baseUnits
            Next
        End Sub
#Region "INotifyPropertyChanged"
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Protected Sub OnPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
#End Region
    End Class
End Namespace
