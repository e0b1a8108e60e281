' Holds a single Rock as the subject of a calculator controller and keeps its derived values
' current. Assigning Rock moves the change subscription from the old instance to the new one and
' raises a property change. When the rock reports a change to one of its measured inputs,
' calculations are rerun before the change is forwarded through RockPropertyChanged. A rock counts
' as complete only if no field is empty and GetErrorMessage returns nothing. Only a complete rock
' is cloned, recalculated and handed out. IsEmpty compares this controller with a freshly created
' one.
Imports System.ComponentModel
Imports UUBase.Common.Core

Public Class RockDatabaseController

	Inherits AbstractCalculatorController

#Region "Event Handlers"
	Public Event RockPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)

#End Region

#Region "Constants"
	Public Const PI_ROCK As String = NameOf(Rock)

#End Region


#Region "Properties"

	Public Property Rock As Rock
		Get
			Return rockField
		End Get
		Set(value As Rock)
			' Reassigning the same instance exits early, so the handler is not attached twice and
			' no change is raised.
			If rockField Is value Then Exit Property

			If rockField IsNot Nothing Then
				' Detaching stops the old rock from triggering recalculations on this controller
				' after it is replaced.
				RemoveHandler rockField.PropertyChanged, AddressOf RockValuesPropertyChangedHandler
			End If

			rockField = value

			If rockField IsNot Nothing Then AddHandler rockField.PropertyChanged, AddressOf RockValuesPropertyChangedHandler

			OnPropertyChanged(PI_ROCK)
		End Set
	End Property

	Private rockField As Rock

#End Region

#Region "Methods"

	Public Overrides Sub UpdateCalculations()
		' Rock must be set here. Its derived values are recomputed before the base class
		' recalculates.
		Rock.UpdateCalculations(Rock)
		MyBase.UpdateCalculations()
	End Sub

	Private Sub RockValuesPropertyChangedHandler(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
		Select Case e.PropertyName
			' Only these input names trigger a recalculation. Every change, matching or not, is
			' still forwarded below.
			Case NameOf(Rock.Density), NameOf(Rock.PWaveVelocity), NameOf(Rock.SWaveVelocity), NameOf(Rock.RMR), NameOf(UUBase.Common.Core.Rock.RQD), NameOf(Rock.JRC), NameOf(Rock.InsituTensileStrength)
				UpdateCalculations()
		End Select
		RaiseEvent RockPropertyChanged(Me, e)
	End Sub


	Public Sub UpdateRockValues(current_rock As Rock, updated_rock As Rock)
		' Null arguments or equal rocks leave current_rock untouched.
		If current_rock Is Nothing OrElse updated_rock Is Nothing OrElse current_rock.Equals(updated_rock) Then Return

		' If current_rock is the controller's Rock, InsituTensileStrength is the only name copied
		' here that is in the handler's recalculation list.
		current_rock.StaticCompressiveStrength = updated_rock.StaticCompressiveStrength
		current_rock.StaticTensileStrength = updated_rock.StaticTensileStrength
		current_rock.DensityDataSet = updated_rock.DensityDataSet
		current_rock.SWaveVelocityDataSet = updated_rock.SWaveVelocityDataSet
		current_rock.PWaveVelocityDataSet = updated_rock.PWaveVelocityDataSet
		current_rock.InsituTensileStrength = updated_rock.InsituTensileStrength
		current_rock.InsituCompressiveStrength = updated_rock.InsituCompressiveStrength
		current_rock.CrackVelocity = updated_rock.CrackVelocity
		current_rock.FractureIndex = updated_rock.FractureIndex
		current_rock.DynamicCompressiveStrength = updated_rock.DynamicCompressiveStrength
		current_rock.DynamicTensileStrength = updated_rock.DynamicTensileStrength
		current_rock.ShearModulus = updated_rock.ShearModulus
		current_rock.BulkModulus = updated_rock.BulkModulus
		current_rock.PoissonsRatio = updated_rock.PoissonsRatio
		current_rock.YoungsModulus = updated_rock.YoungsModulus
	End Sub


	Public Function GetValidCompleteRock() As Rock
		If isRockComplete() Then
			' The clone is recalculated, so the bound rock and its subscribers are not touched.
			Dim updated_rock As Rock = Me.Rock.Clone()
			Rock.UpdateCalculations(updated_rock)
			Return updated_rock
		End If

		Return Nothing
	End Function

	Public Function isRockComplete() As Boolean
		' This check comes first because the two calls below read Rock without a null check.
		If rockField Is Nothing Then Return False

		If ContainEmptyProperties() Then
			Return False
		End If

		Return String.IsNullOrEmpty(GetErrorMessage())


	End Function

	Public Function GetErrorMessage() As String
		Dim tempString As String
		' Empty fields are skipped, since ContainEmptyProperties reports them. The first invalid
		' field in this order wins. For example, if both RMR and Density are invalid, only the RMR
		' message is returned.
		If Not Rock.isRMREmpty AndAlso Not Rock.isRMRValid Then
			tempString = RockValidationObject.RMR_Specific(Rock.RMR).MessageString
		ElseIf Not Rock.isRQDEmpty AndAlso Not Rock.isRQDValid Then
			tempString = RockValidationObject.RQD_Specific(Rock.RQD).MessageString
		ElseIf Not Rock.isJRCEmpty AndAlso Not Rock.isJRCValid Then
			tempString = RockValidationObject.JRC_Specific(Rock.JRC).MessageString
		ElseIf Not Rock.isDensityEmpty AndAlso Not Rock.isDensityValid Then
			tempString = RockValidationObject.Density(Rock.Density).MessageString
		ElseIf Not Rock.isPWaveEmpty AndAlso Not Rock.isPWaveValid Then
			tempString = RockValidationObject.PWave(Rock.PWaveVelocity).MessageString
		ElseIf Not Rock.isSWaveEmpty() AndAlso Not Rock.isSWaveValid Then
			tempString = RockValidationObject.SWave(Rock.SWaveVelocity).MessageString
		ElseIf Not Rock.isSTSEmpty AndAlso Not Rock.isSTSValid Then
			tempString = RockValidationObject.StaticTensileStrength(Rock.StaticTensileStrength).MessageString
		Else
			tempString = String.Empty
		End If
		Return tempString
	End Function

	Public Function ContainEmptyProperties() As Boolean
		' A single empty field is enough to make the rock incomplete.
		If Rock.isRMREmpty OrElse Rock.isRQDEmpty OrElse Rock.isJRCEmpty OrElse Rock.isDensityEmpty() OrElse Rock.isPWaveEmpty() OrElse Rock.isSWaveEmpty OrElse Rock.isSTSEmpty Then
			Return True
		End If
		Return False
	End Function


	Public Function IsDataEquivalent(ByVal other As RockDatabaseController) As Boolean
		If other Is Nothing Then Return False

		If Me Is other Then Return True

		' If exactly one side has no rock, the two are not equivalent.
		If (Rock Is Nothing) Xor (other.Rock Is Nothing) Then Return False

		' Two Nothing rocks count as equivalent.
		If Rock Is Nothing OrElse Rock.Equals(other.Rock) Then
			Return True
		End If

		Return False
	End Function

	Public Overrides ReadOnly Property IsEmpty As Boolean
		Get
			' A fresh controller's rockField starts as Nothing, so IsEmpty is True when Rock is
			' Nothing.
			Return Me.IsDataEquivalent(New RockDatabaseController())
		End Get
	End Property

#End Region

End Class
