' Keeps an editable copy of one explosive's properties in sync with a UUBase explosive object and
' reruns its calculations after edits. Setting Explosive copies its values into local fields, or
' NaN when there is none or it is empty. Property setters push edits back to the explosive. Energy
' and strength edits are first marked on the explosive as user entered and then trigger
' UpdateCalculations. That method reruns the shared explosive calculation and copies the energy,
' strength and diameter results back. Changes the explosive reports are relayed through
' ExplosivePropertyChanged, and some of them also rerun the calculations.
Option Strict On
Imports UUBase.Extensions

Public Class ExplosiveDatabaseController : Inherits AbstractCalculatorController


#Region " Events "
   Public Event ExplosivePropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
#End Region


#Region " Constants "
   ' Common Constants
   Public Const PI_EXPLOSIVE As String = "Explosive"
   Public Const PI_THERMOCHEMICAL_ENERGY As String = "ThermochemicalEnergy"
   Public Const PI_WEIGHT_STRENGTH As String = "WeightStrength"
   Public Const PI_BULK_STRENGTH As String = "BulkStrength"
   Public Const PI_LOADED_DENSITY As String = "LoadedDensity"
   Public Const PI_SPECIFIC_DENSITY As String = "SpecificDensity"
   Public Const PI_USABLE_LOW_TEMPERATURE As String = "UsableLowTemperature"
   Public Const PI_USABLE_HIGH_TEMPERATURE As String = "UsableHighTemperature"
   Public Const PI_PRIMER_WEIGHT As String = "PrimerWeight"
   Public Const PI_DETONATOR_SENSITIVITY As String = "DetonatorSensitivity"
   Public Const PI_CORD_SENSITIVITY As String = "CordSensitivity"
   Public Const PI_CRITICAL_DIAMETER As String = "CriticalDiameter"
   Public Const PI_IDEAL_DIAMETER As String = "IdealDiameter"

#End Region


#Region " Fields "

   ''' <summary>
   ''' Only the Explosive property adds or removes the change handler. Assigning this field directly
   ''' would leave the handler unhooked.
   ''' </summary>
   Private WithEvents _explosive As UUBase.Common.Core.Explosive
   ''' <summary>
   ''' These fields hold NaN after an explosive that is Nothing or empty is assigned. The two
   ''' diameter fields are filled only by UpdateCalculations.
   ''' </summary>
   Private _thermochemicalEnergy As Double
   Private _weightStrength As Double
   Private _bulkStrength As Double
   Private _loadedDensity As Double
   Private _specificDensity As Double
   Private _usableLowTemperature As Double
   Private _usableHighTemperature As Double
   Private _primerWeight As Double
   Private _detonatorSensitivity As Double
   Private _cordSensitivity As Double
   Private _criticalDiameter As Double
   Private _idealDiameter As Double

#End Region


#Region " Public Properties "

   Public Property Explosive() As UUBase.Common.Core.Explosive
      Get
         ' The getter never returns Nothing. On first read it creates an empty explosive and
         ' subscribes to it, so any member that touches Explosive can create one.
         If _explosive Is Nothing Then
            _explosive = UUBase.Common.Core.Explosive.EmptyExplosive()

            AddHandler _explosive.PropertyChanged, AddressOf OnExplosivePropertyChanged
         End If

         Return _explosive
      End Get
      Set(ByVal value As UUBase.Common.Core.Explosive)
         ' The handler is moved from the old instance to the new one, so events from a replaced
         ' explosive no longer reach this controller.
         If Not _explosive Is value Then
            If Not _explosive Is Nothing Then RemoveHandler _explosive.PropertyChanged, AddressOf OnExplosivePropertyChanged

            _explosive = value

            If Not _explosive Is Nothing Then AddHandler _explosive.PropertyChanged, AddressOf OnExplosivePropertyChanged

            ' The fields are written directly so that loading values does not run the setters,
            ' which would write back to the explosive or mark values as user entered.
            _thermochemicalEnergy = If((_explosive Is Nothing OrElse _explosive.IsEmpty), Double.NaN, _explosive.ThermoChemicalEnergy)
            _weightStrength = If((_explosive Is Nothing OrElse _explosive.IsEmpty), Double.NaN, _explosive.WeightStrength)
            _bulkStrength = If((_explosive Is Nothing OrElse _explosive.IsEmpty), Double.NaN, _explosive.BulkStrength)
            _loadedDensity = If((_explosive Is Nothing OrElse _explosive.IsEmpty), Double.NaN, _explosive.LoadedDensity)
            _specificDensity = If((_explosive Is Nothing OrElse _explosive.IsEmpty), Double.NaN, _explosive.SpecificDensity)
            _usableLowTemperature = If((_explosive Is Nothing OrElse _explosive.IsEmpty), Double.NaN, _explosive.UseableLowTemperature)
            _usableHighTemperature = If((_explosive Is Nothing OrElse _explosive.IsEmpty), Double.NaN, _explosive.UseableHighTemperature)
            _primerWeight = If((_explosive Is Nothing OrElse _explosive.IsEmpty), Double.NaN, _explosive.RequiredPrimerWeight)
            _detonatorSensitivity = If((_explosive Is Nothing OrElse _explosive.IsEmpty), Double.NaN, _explosive.DetonatorSensitivity)
            _cordSensitivity = If((_explosive Is Nothing OrElse _explosive.IsEmpty), Double.NaN, _explosive.CordSensitivity)

            ' The diameters are not copied above. They only get values here.
            UpdateCalculations()

            OnPropertyChanged(NameOf(Explosive))
         End If
      End Set
   End Property

   Public Property ThermochemicalEnergy() As Double
      Get
         Return _thermochemicalEnergy
      End Get
      Set(ByVal value As Double)
         ' The equality guard keeps a repeated value from re-marking it as user entered and from
         ' running the calculation again.
         If Not _thermochemicalEnergy.EffectivelyEquals(value) Then
            _thermochemicalEnergy = value

            UserEnteredThermochemicalEnergy()

            OnPropertyChanged(NameOf(ThermochemicalEnergy))
         End If
      End Set
   End Property

   Public Property WeightStrength() As Double
      Get
         Return _weightStrength
      End Get
      Set(ByVal value As Double)
         If Not _weightStrength.EffectivelyEquals(value) Then
            _weightStrength = value

            UserEnteredWeightStrength()

            OnPropertyChanged(NameOf(WeightStrength))
         End If
      End Set
   End Property

   Public Property BulkStrength() As Double
      Get
         Return _bulkStrength
      End Get
      Set(ByVal value As Double)
         If Not _bulkStrength.EffectivelyEquals(value) Then
            _bulkStrength = value

            UserEnteredBulkStrength()

            OnPropertyChanged(NameOf(BulkStrength))
         End If
      End Set
   End Property

   Public Property LoadedDensity() As Double
      Get
         Return _loadedDensity
      End Get
      Set(ByVal value As Double)
         If Not _loadedDensity.EffectivelyEquals(value) Then
            _loadedDensity = value
            ' If the explosive raises a change for LoadedDensity, OnExplosivePropertyChanged
            ' reruns the calculations.
            Explosive.LoadedDensity = _loadedDensity
            ' This setter and SpecificDensity call each other. Setting 1.25 sets SpecificDensity
            ' to 0.8, which sets LoadedDensity to 1/0.8 = 1.25, and the guard stops the loop
            ' there. A value of 0 gives Infinity, because Double division does not throw.
            SpecificDensity = 1.0R / LoadedDensity

            OnPropertyChanged(NameOf(LoadedDensity))
         End If
      End Set
   End Property

   Public Property SpecificDensity() As Double
      Get
         Return _specificDensity
      End Get
      Set(ByVal value As Double)
         If Not _specificDensity.EffectivelyEquals(value) Then
            _specificDensity = value
            ' The change events fire in reverse order: LoadedDensity's notification is raised
            ' before SpecificDensity's.
            LoadedDensity = 1.0R / _specificDensity

            OnPropertyChanged(NameOf(SpecificDensity))
         End If
      End Set
   End Property

   Public Property UsableLowTemperature() As Double
      Get
         Return _usableLowTemperature
      End Get
      Set(ByVal value As Double)
         If Not _usableLowTemperature.EffectivelyEquals(value) Then
            _usableLowTemperature = value
            ' Only the explosive's value is updated here. No recalculation runs unless the
            ' explosive reports a change that the handler acts on.
            Explosive.UseableLowTemperature = UsableLowTemperature

            OnPropertyChanged(NameOf(UsableLowTemperature))
         End If
      End Set
   End Property

   Public Property UsableHighTemperature() As Double
      Get
         Return _usableHighTemperature
      End Get
      Set(ByVal value As Double)
         If Not _usableHighTemperature.EffectivelyEquals(value) Then
            _usableHighTemperature = value
            Explosive.UseableHighTemperature = _usableHighTemperature

            OnPropertyChanged(NameOf(UsableHighTemperature))
         End If
      End Set
   End Property

   Public Property PrimerWeight() As Double
      Get
         Return _primerWeight
      End Get
      Set(ByVal value As Double)
         If Not _primerWeight.EffectivelyEquals(value) Then
            _primerWeight = value
            Explosive.RequiredPrimerWeight = _primerWeight

            OnPropertyChanged(NameOf(PrimerWeight))
         End If
      End Set
   End Property

   Public Property DetonatorSensitivity() As Double
      Get
         Return _detonatorSensitivity
      End Get
      Set(ByVal value As Double)
         If Not _detonatorSensitivity.EffectivelyEquals(value) Then
            _detonatorSensitivity = value
            Explosive.DetonatorSensitivity = _detonatorSensitivity

            OnPropertyChanged(NameOf(DetonatorSensitivity))
         End If
      End Set
   End Property

   Public Property CordSensitivity() As Double
      Get
         Return _cordSensitivity
      End Get
      Set(ByVal value As Double)
         If Not _cordSensitivity.EffectivelyEquals(value) Then
            _cordSensitivity = value
            Explosive.CordSensitivity = _cordSensitivity

            OnPropertyChanged(NameOf(CordSensitivity))
         End If
      End Set
   End Property

   Public Property CriticalDiameter() As Double
      Get
         Return _criticalDiameter
      End Get
      Set(ByVal value As Double)
         If Not _criticalDiameter.EffectivelyEquals(value) Then
            ' The diameters are outputs of UpdateCalculations. Setting them is not passed on to
            ' the explosive.
            _criticalDiameter = value


            OnPropertyChanged(NameOf(CriticalDiameter))
         End If
      End Set
   End Property

   Public Property IdealDiameter() As Double
      Get
         Return _idealDiameter
      End Get
      Set(ByVal value As Double)
         If Not _idealDiameter.EffectivelyEquals(value) Then
            _idealDiameter = value

            OnPropertyChanged(NameOf(IdealDiameter))
         End If
      End Set
   End Property

#End Region


#Region " Private Properties "


#End Region


#Region " Public Methods "


#End Region


#Region " Private Methods "
   Private Sub UserEnteredThermochemicalEnergy()
      ' The explosive is marked as user entered before the new value is assigned, and the
      ' recalculation runs only after both steps.
      Explosive.UserEnteredThermochemicalEnergy()

      Explosive.ThermoChemicalEnergy = _thermochemicalEnergy

      UpdateCalculations()
   End Sub


   Private Sub UserEnteredWeightStrength()
      Explosive.UserEnteredWeightStrength()

      Explosive.WeightStrength = _weightStrength

      UpdateCalculations()
   End Sub

   Private Sub UserEnteredBulkStrength()
      Explosive.UserEnteredBulkStrength()

      Explosive.BulkStrength = _bulkStrength

      UpdateCalculations()
   End Sub

#End Region


#Region " Protected Methods "
   ''' <summary>
   ''' Updates the calculations related to the explosive controlled.
   ''' </summary>
   Public Overrides Sub UpdateCalculations()
      ' This test always passes, because the Explosive getter creates an empty explosive when none
      ' is set.
      If Explosive IsNot Nothing Then
         ' The diameters are read before the shared recalculation below, so they hold the
         ' explosive's values from before this pass.
         CriticalDiameter = Explosive.CriticalDiameter

         IdealDiameter = Explosive.IdealDiameter

         ' This runs on the field, which is set at this point because the check above read the
         ' Explosive getter.
         UUBase.Common.Core.Explosive.UpdateCalculations(_explosive)

         ' The results go to the fields rather than the setters. The setters would mark these
         ' computed values as user entered and call this method again.
         _thermochemicalEnergy = _explosive.ThermoChemicalEnergy
         _weightStrength = _explosive.WeightStrength
         _bulkStrength = _explosive.BulkStrength

         ' Notifications are raised explicitly because writing the fields bypassed the setters.
         OnPropertyChanged(NameOf(ThermochemicalEnergy))
         OnPropertyChanged(NameOf(WeightStrength))
         OnPropertyChanged(NameOf(BulkStrength))

         MyBase.UpdateCalculations()
      End If
   End Sub


   Protected Overridable Sub OnExplosivePropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
      ' Only LoadedDensity and DetonationVelocity rerun the calculations. SpecificDensity is
      ' listed but does nothing. Every change, whatever its name, is then relayed.
      Dim parm As String = e.PropertyName

      Select Case parm
         Case NameOf(Explosive.LoadedDensity)
            UpdateCalculations()

         Case NameOf(Explosive.SpecificDensity)

         Case NameOf(Explosive.DetonationVelocity)
            UpdateCalculations()

      End Select

      ' The controller is sent as the sender, but the original event arguments are passed through
      ' unchanged.
      RaiseEvent ExplosivePropertyChanged(Me, e)

   End Sub

#End Region


#Region " Overrides "
   ''' <summary>
   ''' Two controllers are equivalent when they are the same instance or their explosives are Equal.
   ''' No other field is compared, so differing diameter or density fields do not matter.
   ''' </summary>
   Public Function IsDataEquivalent(ByVal other As ExplosiveDatabaseController) As Boolean
      If other Is Nothing Then
         Return False
      ElseIf Me Is other Then
         Return True
      ElseIf (Explosive Is Nothing) Xor (other.Explosive Is Nothing) Then
         Return False
      ElseIf Explosive IsNot Nothing AndAlso Not Explosive.Equals(other.Explosive) Then
         Return False
      Else
         Return True
      End If
   End Function
   Public Overrides ReadOnly Property IsEmpty() As Boolean
      Get
         ' A new controller reads Explosive and gets a fresh empty explosive. This controller is
         ' therefore empty when its explosive equals the one EmptyExplosive produces.
         Return IsDataEquivalent(New ExplosiveDatabaseController)
      End Get
   End Property

#End Region


End Class
