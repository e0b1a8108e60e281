Imports UUBase.Common.[String]

Namespace Common.Core

    ''' <summary>
    ''' The ranges an explosive's values must lie in, as endorsements for the inputs (value →
    ''' message) and as checks of a whole explosive. An empty value (0 or NaN) is refused only by the
    ''' "OrEmpty" endorsements and when empty values are checked.
    ''' </summary>
    Public Class ExplosiveValidationObject

        ''' <summary>
        ''' Check treats both bounds as inclusive: a density of 2.5 passes, while 2.51 is refused.
        ''' </summary>
        Public Shared ReadOnly DensityRange As Tuple(Of Double, Double) = Tuple.Create(0.1, 2.5)
        Public Shared ReadOnly ThermoChemicalEnergyRange As Tuple(Of Double, Double) = Tuple.Create(0.5, 12.0)
        Public Shared ReadOnly WeightStrengthRange As Tuple(Of Double, Double) = Tuple.Create(10.0, 350.0)
        Public Shared ReadOnly BulkStrengthRange As Tuple(Of Double, Double) = Tuple.Create(10.0, 500.0)

        ''' <summary>
        ''' Both 0 and NaN count as not entered, so neither is ever tested against a range.
        ''' </summary>
        Private Shared Function IsEmpty(value As Double) As Boolean
            Return Double.IsNaN(value) OrElse value = 0
        End Function

        ''' <summary>
        ''' Example: density 0 with emptyIsError False returns an empty None message, while 3.0
        ''' returns the Blocking message "The density must lie between 0.1 and 2.5.".
        ''' </summary>
        Friend Shared Function Check(value As Double, range As Tuple(Of Double, Double), what As String, emptyIsError As Boolean) As Message
            If IsEmpty(value) Then
                If emptyIsError Then Return New Message(String.Format("The {0} is missing.", what), Message.MessageType.Blocking)
                Return New Message(String.Empty, Message.MessageType.None)
            End If
            If value < range.Item1 OrElse value > range.Item2 Then
                Return New Message(String.Format("The {0} must lie between {1} and {2}.", what, range.Item1, range.Item2), Message.MessageType.Blocking)
            End If
            Return New Message(String.Empty, Message.MessageType.None)
        End Function

        ''' <summary>
        ''' The "Invalid" endorsements let an empty value pass; the "OrEmpty" ones block it.
        ''' </summary>
        Public Shared Function Density_ErrorWhen_Invalid(value As Double) As Message
            Return Check(value, DensityRange, "density", False)
        End Function
        Public Shared Function Density_ErrorWhen_InvalidOrEmpty(value As Double) As Message
            Return Check(value, DensityRange, "density", True)
        End Function
        Public Shared Function ThermoChemicalEnergy_ErrorWhen_Invalid(value As Double) As Message
            Return Check(value, ThermoChemicalEnergyRange, "thermochemical energy", False)
        End Function
        Public Shared Function ThermoChemicalEnergy_ErrorWhen_InvalidOrEmpty(value As Double) As Message
            Return Check(value, ThermoChemicalEnergyRange, "thermochemical energy", True)
        End Function
        Public Shared Function WeightStrength_ErrorWhen_Invalid(value As Double) As Message
            Return Check(value, WeightStrengthRange, "relative weight strength", False)
        End Function
        Public Shared Function WeightStrength_ErrorWhen_InvalidOrEmpty(value As Double) As Message
            Return Check(value, WeightStrengthRange, "relative weight strength", True)
        End Function
        Public Shared Function BulkStrength_ErrorWhen_Invalid(value As Double) As Message
            Return Check(value, BulkStrengthRange, "relative bulk strength", False)
        End Function
        Public Shared Function BulkStrength_ErrorWhen_InvalidOrEmpty(value As Double) As Message
            Return Check(value, BulkStrengthRange, "relative bulk strength", True)
        End Function

        ''' <summary>
        ''' The array is built eagerly, so all four checks run; their order (density, energy, weight
        ''' strength, bulk strength) decides which fault is reported first. The density checked is
        ''' the loaded density.
        ''' </summary>
        Private Shared Function Messages(explosive As Explosive, checkEmpty As Boolean) As IEnumerable(Of Message)
            Return {Check(explosive.LoadedDensity, DensityRange, "density", checkEmpty),
                    Check(explosive.ThermoChemicalEnergy, ThermoChemicalEnergyRange, "thermochemical energy", checkEmpty),
                    Check(explosive.WeightStrength, WeightStrengthRange, "relative weight strength", checkEmpty),
                    Check(explosive.BulkStrength, BulkStrengthRange, "relative bulk strength", checkEmpty)}
        End Function

        ''' <summary>The first fault of the explosive, or an empty string; no explosive is a fault.</summary>
        Public Function getErrorMessage(explosive As Explosive, checkEmpty As Boolean) As String
            If explosive Is Nothing Then Return "No explosive is selected."
            ' Check returns only None or Blocking, so the first message that is not None is the
            ' first fault found.
            Dim fault = Messages(explosive, checkEmpty).FirstOrDefault(Function(m) m.TypeOfMessage <> Message.MessageType.None)
            Return If(fault Is Nothing, String.Empty, fault.MessageString)
        End Function

        Public Function isValid(explosive As Explosive, checkEmpty As Boolean) As Boolean
            ' With a non-null explosive, this is True exactly when getErrorMessage returns an
            ' empty string for the same checkEmpty.
            Return explosive IsNot Nothing AndAlso Messages(explosive, checkEmpty).All(Function(m) m.TypeOfMessage = Message.MessageType.None)
        End Function

    End Class

    ''' <summary>
    ''' The ranges a rock's values must lie in. The instance checks the values it was made to check
    ''' (density, P-wave, S-wave, static tensile strength, RMR, RQD, JRC, in that order); the shared
    ''' functions endorse single inputs. "General" endorsements only warn, "Specific" ones refuse.
    ''' </summary>
    Public Class RockValidationObject

        ''' <summary>
        ''' These ranges are inclusive, through IsInRange.
        ''' </summary>
        Public Shared ReadOnly DensityRange As Tuple(Of Double, Double) = Tuple.Create(1.0, 8.0)
        Public Shared ReadOnly PWaveRange As Tuple(Of Double, Double) = Tuple.Create(300.0, 9000.0)
        Public Shared ReadOnly SWaveRange As Tuple(Of Double, Double) = Tuple.Create(150.0, 6000.0)
        Public Shared ReadOnly TensileStrengthRange As Tuple(Of Double, Double) = Tuple.Create(0.01, 100.0)
        Public Shared ReadOnly RatingRange As Tuple(Of Double, Double) = Tuple.Create(0.0, 100.0)
        Public Shared ReadOnly JRCRange As Tuple(Of Double, Double) = Tuple.Create(0.0, 20.0)

        ''' <summary>
        ''' Seven flags, in the constructor's order; Checked pairs flag i with entry i of its array,
        ''' so the two orders must stay aligned.
        ''' </summary>
        Private ReadOnly _checks As Boolean()

        Public Sub New(checkDensity As Boolean, checkPWave As Boolean, checkSWave As Boolean, checkStaticTensileStrength As Boolean,
                       checkRMR As Boolean, checkRQD As Boolean, checkJRC As Boolean)
            _checks = {checkDensity, checkPWave, checkSWave, checkStaticTensileStrength, checkRMR, checkRQD, checkJRC}
        End Sub

        ''' <summary>
        ''' NaN is out of range, and both bounds count as inside.
        ''' </summary>
        Friend Shared Function IsInRange(value As Double, range As Tuple(Of Double, Double)) As Boolean
            Return Not Double.IsNaN(value) AndAlso value >= range.Item1 AndAlso value <= range.Item2
        End Function

        Private Shared Function Endorse(value As Double, range As Tuple(Of Double, Double), what As String, type As Message.MessageType) As Message
            ' NaN passes as not entered, but 0 is tested: a density of 0 fails 1.0 to 8.0, while
            ' an RMR of 0 passes 0 to 100. The explosive checks, by contrast, treat 0 as empty.
            If Double.IsNaN(value) OrElse IsInRange(value, range) Then Return New Message(String.Empty, Message.MessageType.None)
            Return New Message(String.Format("The {0} must lie between {1} and {2}.", what, range.Item1, range.Item2), type)
        End Function

        Public Shared Function Density(value As Double) As Message
            Return Endorse(value, DensityRange, "density", Message.MessageType.Blocking)
        End Function
        Public Shared Function PWave(value As Double) As Message
            Return Endorse(value, PWaveRange, "P-wave velocity", Message.MessageType.Blocking)
        End Function
        Public Shared Function SWave(value As Double) As Message
            Return Endorse(value, SWaveRange, "S-wave velocity", Message.MessageType.Blocking)
        End Function
        Public Shared Function StaticTensileStrength(value As Double) As Message
            Return Endorse(value, TensileStrengthRange, "static tensile strength", Message.MessageType.Blocking)
        End Function
        Public Shared Function STS_Valid(value As Double) As Message
            Return StaticTensileStrength(value)
        End Function
        ''' <summary>
        ''' The General endorsements return Unendorsed, a warning; the Specific ones return
        ''' Blocking.
        ''' </summary>
        Public Shared Function RMR_General(value As Double) As Message
            Return Endorse(value, RatingRange, "RMR", Message.MessageType.Unendorsed)
        End Function
        Public Shared Function RMR_Specific(value As Double) As Message
            Return Endorse(value, RatingRange, "RMR", Message.MessageType.Blocking)
        End Function
        Public Shared Function RQD_General(value As Double) As Message
            Return Endorse(value, RatingRange, "RQD", Message.MessageType.Unendorsed)
        End Function
        Public Shared Function RQD_Specific(value As Double) As Message
            Return Endorse(value, RatingRange, "RQD", Message.MessageType.Blocking)
        End Function
        Public Shared Function JRC_General(value As Double) As Message
            Return Endorse(value, JRCRange, "JRC", Message.MessageType.Unendorsed)
        End Function
        Public Shared Function JRC_Specific(value As Double) As Message
            Return Endorse(value, JRCRange, "JRC", Message.MessageType.Blocking)
        End Function

        ''' <summary>For each checked value: whether it is empty, whether it is valid, and its message.</summary>
        Private Iterator Function Checked(rock As Rock) As IEnumerable(Of Tuple(Of Boolean, Boolean, Func(Of Message)))
            ' The empty and valid flags come from the rock's own methods and are evaluated for all
            ' seven values when the array is built, while each message is a lambda run only when
            ' it is needed. For the S-wave, with a P-wave present, P 3000 and S 3200 give the
            ' "below the P-wave" message rather than a range message.
            Dim all = {Tuple.Create(Of Boolean, Boolean, Func(Of Message))(rock.isDensityEmpty(), rock.isDensityValid(), Function() Density(rock.Density)),
                       Tuple.Create(Of Boolean, Boolean, Func(Of Message))(rock.isPWaveEmpty(), rock.isPWaveValid(), Function() PWave(rock.PWaveVelocity)),
                       Tuple.Create(Of Boolean, Boolean, Func(Of Message))(rock.isSWaveEmpty(), rock.isSWaveValid(), Function() If(Not rock.isPWaveEmpty() AndAlso rock.SWaveVelocity >= rock.PWaveVelocity,
                                                                                                           New Message("The S-wave velocity must be below the P-wave velocity.", Message.MessageType.Blocking),
                                                                                                           SWave(rock.SWaveVelocity))),
                       Tuple.Create(Of Boolean, Boolean, Func(Of Message))(rock.isSTSEmpty(), rock.isSTSValid(), Function() StaticTensileStrength(rock.StaticTensileStrength)),
                       Tuple.Create(Of Boolean, Boolean, Func(Of Message))(rock.isRMREmpty(), rock.isRMRValid(), Function() RMR_Specific(rock.RMR)),
                       Tuple.Create(Of Boolean, Boolean, Func(Of Message))(rock.isRQDEmpty(), rock.isRQDValid(), Function() RQD_Specific(rock.RQD)),
                       Tuple.Create(Of Boolean, Boolean, Func(Of Message))(rock.isJRCEmpty(), rock.isJRCValid(), Function() JRC_Specific(rock.JRC))}
            ' Values come out in the constructor's order, so getErrorMessage reports the earliest
            ' failing value in that order.
            For i = 0 To all.Length - 1
                If _checks(i) Then Yield all(i)
            Next
        End Function

        Public Function ContainsEmptyValues(rock As Rock) As Boolean
            ' A null rock counts as having empty values here, yet as having no invalid values in
            ' ContainsInvalidValues; isValid rejects null on its own.
            Return rock Is Nothing OrElse Checked(rock).Any(Function(c) c.Item1)
        End Function

        Public Function ContainsInvalidValues(rock As Rock) As Boolean
            ' An empty value is never counted as invalid, even when the rock reports it as not
            ' valid.
            Return rock IsNot Nothing AndAlso Checked(rock).Any(Function(c) Not c.Item1 AndAlso Not c.Item2)
        End Function

        Public Function isValid(rock As Rock, checkEmpty As Boolean) As Boolean
            ' Empty values matter only when checkEmpty is True.
            Return rock IsNot Nothing AndAlso Not ContainsInvalidValues(rock) AndAlso Not (checkEmpty AndAlso ContainsEmptyValues(rock))
        End Function

        ''' <summary>The first fault of the rock among the checked values, or an empty string.</summary>
        Public Function getErrorMessage(rock As Rock, checkEmpty As Boolean) As String
            If rock Is Nothing Then Return "No rock is selected."
            For Each c In Checked(rock)
                If Not c.Item1 AndAlso Not c.Item2 Then
                    ' The message is built only here, for the first value that is filled in but
                    ' invalid.
                    Dim m = c.Item3.Invoke()
                    If Not String.IsNullOrEmpty(m.MessageString) Then Return m.MessageString
                    ' This wording is used when the rock flags a value invalid but the endorsement
                    ' itself returns no text, for example because the value lies inside the
                    ' endorsement's range.
                    Return "A value of the rock is out of range."
                End If
            Next
            ' Invalid values are reported before missing ones.
            If checkEmpty AndAlso ContainsEmptyValues(rock) Then Return "The rock is missing values."
            Return String.Empty
        End Function

    End Class

    ''' <summary>
    ''' A hole (or charge) diameter is valid when it is above zero and, for an explosive with a critical
    ''' diameter, not below it: below it the explosive does not detonate steadily. The diameter and the
    ''' critical diameter are in the same unit.
    ''' </summary>
    Public Class HoleDiameterValidationObject

        ''' <summary>
        ''' A critical diameter of 0.025 refuses 0.02 but accepts 0.025, since an equal diameter is
        ''' not below it.
        ''' </summary>
        Public Shared Function isValid(diameter As Double, explosive As Explosive) As Boolean
            If Double.IsNaN(diameter) OrElse diameter <= 0 Then Return False
            Return Not BelowCriticalDiameter(diameter, explosive)
        End Function

        ''' <summary>Why the diameter is refused, with the critical diameter as the caller writes it; empty when it is valid.</summary>
        Public Shared Function getErrorMessage(diameter As Double, explosive As Explosive, criticalDiameterText As String) As String
            ' The tests run in the same order as in isValid, so the message is empty exactly when
            ' isValid returns True.
            If Double.IsNaN(diameter) OrElse diameter <= 0 Then Return "The hole diameter must be above zero."
            If BelowCriticalDiameter(diameter, explosive) Then
                Return String.Format("The hole diameter must not be below the critical diameter of the explosive ({0}).", criticalDiameterText)
            End If
            Return String.Empty
        End Function

        ''' <summary>
        ''' With no explosive, or with a critical diameter that is NaN or not positive, no lower
        ''' limit applies and only the positive-diameter test remains.
        ''' </summary>
        Private Shared Function BelowCriticalDiameter(diameter As Double, explosive As Explosive) As Boolean
            If explosive Is Nothing Then Return False
            Dim critical = explosive.CriticalDiameter
            Return Not Double.IsNaN(critical) AndAlso critical > 0 AndAlso diameter < critical
        End Function

    End Class

End Namespace
