' Edits one rock's measured inputs (density, P and S wave velocities, static compressive and
' tensile strength) and shows the values that the Rock calculation derives from them. The
' constructor puts every unit-aware textbox into one list, so a single DisplayBaseUnits switch
' changes all of them between base and target units, starting from the active project's Metric
' flag. Validating any of the five input boxes copies all five into the rock, reruns
' UpdateCalculations and refreshes every box from the rock. OK and Cancel only set the dialog
' result and close.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.Controls
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units
Imports CalteNor.Common.BindingComponents
Imports CalteNor.Common.Databinding


Namespace DBAdmin.Calculators

    ''' <summary>
    ''' Form for entering data for rock material.
    ''' </summary>
    Partial Public Class WaveRockCalculatorForm
        Inherits ChildFormSuperClass
        Implements IBaseOrTargetUnit
        Implements INotifyPropertyChanged


#Region "Variables"
        ''' <summary>
        ''' Holds every textbox whose units can switch, including the unitless ones, so
        ''' UpdateDisplayBaseUnits can reach all of them in one loop.
        ''' </summary>
        Private mvcUnitConvertersAndUnitNumericDisplayTextboxes As List(Of IBaseOrTargetUnit)

        Private mvcRecDataBindingController As RecursiveDataBindingController

        Private mvcRock As Rock

        ''' <summary>
        ''' The Rock property name
        ''' </summary>
        Public Const PI_ROCK As String = "Rock"

        ''' <summary>
        ''' Backing field for DisplayBaseUnits; its first value comes from the project's Metric
        ''' flag.
        ''' </summary>
        Private mvbDisplayBaseUnits As Boolean

        ''' <summary>
        ''' The DisplayBaseUnits property name
        ''' </summary>
        Public Const PI_DISPLAYBASEUNITS As String = "DisplayBaseUnits"

#End Region

#Region "Properties"

        ''' <summary>
        '''  Variable for the Rock property.
        ''' </summary>
        Public Property Rock As Rock
            Get
                Return mvcRock
            End Get
            Set(value As Rock)
                ' This is a reference comparison, so assigning the same Rock instance again raises
                ' no PropertyChanged.
                If mvcRock Is value Then Exit Property

                mvcRock = value

                OnPropertyChanged(PI_ROCK)
            End Set
        End Property

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Works on the given rock (the caller passes a copy): its measured densities, wave
        ''' velocities and static strengths are the inputs, the moduli and in-situ strengths follow
        ''' from them.
        ''' </summary>
        Public Sub New(ByVal globalSettings As GlobalSettings, ByVal rock As Rock)
            InitializeComponent()
            _global = globalSettings
            Me.Rock = rock
            ' Must exist before the SetUnits calls below, because they add to it.
            mvcUnitConvertersAndUnitNumericDisplayTextboxes = New List(Of IBaseOrTargetUnit)
            ' For example, the velocity boxes get a m/s base unit and a ft/s target unit, each
            ' through its own clone of this converter.
            SetUnits(New VelocityConverter(Velocity.Unit.m_s, Velocity.Unit.ft_s), PWaveVelocityTextbox, SWaveVelocityTextbox)
            SetUnits(New DensityConverter(Density.Unit.g_cc, Density.Unit.PoundPerCubicFoot), DensityTextbox)
            SetUnits(New PressureConverter(Pressure.Unit.MPa, Pressure.Unit.psi), StaticCompressiveStrengthTextbox, StaticTensileStrengthTextbox,
                     InSituCompressiveStrengthTextbox, InsituTensileStrengthTextbox, DynamicCompressiveStrengthTextbox, DynamicTensileStrengthTextbox)
            SetUnits(New PressureConverter(Pressure.Unit.GPa, Pressure.Unit.Mpsi), YoungsModulusTextbox, BulkModulusTextbox, ShearModulusTextbox)
            ' These two boxes have no converter but are listed so they still follow the units
            ' switch.
            mvcUnitConvertersAndUnitNumericDisplayTextboxes.AddRange({PoissonsRatioTextbox, FractureIndexTextbox})
            ' Assigns the field directly, so no PropertyChanged is raised and the property's
            ' equality guard cannot skip the update on the next line. This overrides the True that
            ' SetUnits gave each box.
            mvbDisplayBaseUnits = _global.ActiveProject.Metric
            UpdateDisplayBaseUnits()
            NameInput.Text = rock.Name
            AliasTextBox.Text = rock.RockAlias
            TypeTextBox.Text = rock.RockType
            DataSourceTextBox.Text = rock.DataSource
            ' Only these five boxes are inputs; the other boxes are derived and are rewritten
            ' after each recalculation.
            For Each box In {PWaveVelocityTextbox, SWaveVelocityTextbox, DensityTextbox, StaticCompressiveStrengthTextbox, StaticTensileStrengthTextbox}
                AddHandler box.Validated, AddressOf InputValidated
            Next
            ShowRockValues()
        End Sub

        Private Sub SetUnits(converter As UnitConverter, ParamArray textboxes() As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox)
            For Each textbox In textboxes
                textbox.DisplayBaseUnits = True
                ' Each textbox gets its own clone rather than sharing the converter passed in.
                textbox.Units = CType(converter.Clone(), UnitConverter)
                mvcUnitConvertersAndUnitNumericDisplayTextboxes.Add(textbox)
            Next
        End Sub

        ''' <summary>
        ''' Takes the inputs into the rock, works out what follows from them and shows the result.
        ''' </summary>
        Private Sub InputValidated(sender As Object, e As EventArgs)
            ' All five inputs are written before UpdateCalculations, so every derived value comes
            ' from the current set of boxes, whichever one fired Validated.
            Rock.DensityDataSet.TrySetValue(DensityTextbox.Value)
            Rock.PWaveVelocityDataSet.TrySetValue(PWaveVelocityTextbox.Value)
            Rock.SWaveVelocityDataSet.TrySetValue(SWaveVelocityTextbox.Value)
            Rock.StaticCompressiveStrength = StaticCompressiveStrengthTextbox.Value
            Rock.StaticTensileStrength = StaticTensileStrengthTextbox.Value
            ' Called through the type name because the form's own Rock property hides the type's
            ' shared member.
            UUBase.Common.Core.Rock.UpdateCalculations(Rock)
            ' This also rewrites the input boxes, so they show the values the rock actually holds
            ' after the update.
            ShowRockValues()
        End Sub

        Private Sub ShowRockValues()
            PWaveVelocityTextbox.Value = Rock.PWaveVelocity
            SWaveVelocityTextbox.Value = Rock.SWaveVelocity
            DensityTextbox.Value = Rock.Density
            StaticCompressiveStrengthTextbox.Value = Rock.StaticCompressiveStrength
            StaticTensileStrengthTextbox.Value = Rock.StaticTensileStrength
            InSituCompressiveStrengthTextbox.Value = Rock.InsituCompressiveStrength
            InsituTensileStrengthTextbox.Value = Rock.InsituTensileStrength
            DynamicCompressiveStrengthTextbox.Value = Rock.DynamicCompressiveStrength
            DynamicTensileStrengthTextbox.Value = Rock.DynamicTensileStrength
            YoungsModulusTextbox.Value = Rock.YoungsModulus
            BulkModulusTextbox.Value = Rock.BulkModulus
            ShearModulusTextbox.Value = Rock.ShearModulus
            PoissonsRatioTextbox.Value = Rock.PoissonsRatio
            FractureIndexTextbox.Value = Rock.FractureIndex
        End Sub

#End Region

#Region "Methods - Private"

        Private Sub okButton_Click(sender As Object, e As EventArgs) Handles okButton.Click
            ' Setting DialogResult before Close lets a caller using ShowDialog tell OK from
            ' Cancel.
            DialogResult = DialogResult.OK
            Close()
        End Sub

        Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
            DialogResult = DialogResult.Cancel
            Close()
        End Sub

#End Region

#Region "Methods"

        Public Property DisplayBaseUnits As Boolean Implements IBaseOrTargetUnit.DisplayBaseUnits
            Get
                Return mvbDisplayBaseUnits
            End Get
            Set(value As Boolean)
                ' Repeating the same value changes nothing and raises no event.
                If mvbDisplayBaseUnits = value Then Exit Property

                mvbDisplayBaseUnits = value
                UpdateDisplayBaseUnits()

                OnPropertyChanged(PI_DISPLAYBASEUNITS)
            End Set
        End Property

#Region "Methods - Private Methods - Update"

        ''' <summary>
        '''     Update Other Units Of Corresponding Value.
        ''' </summary>
        Private Sub UpdateDisplayBaseUnits()
            ' The form's current setting is copied to each box, so one switch changes the display
            ' of every listed textbox together.
            For Each mvcUnitConverterOrUnitTextBox As IBaseOrTargetUnit In mvcUnitConvertersAndUnitNumericDisplayTextboxes
                mvcUnitConverterOrUnitTextBox.DisplayBaseUnits = DisplayBaseUnits
            Next
        End Sub

#End Region

#End Region

        Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

        Protected Sub OnPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub


    End Class
End Namespace
