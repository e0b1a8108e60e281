' Converts an AttenuationController into a flat, serializable package and back. GetDataPackage
' copies the controller's settings and metadata, and hands the rock, the selected explosive and
' each row of RowBindingList to their own package types. LoadFromDataPackage reverses this: it
' rebuilds the nested objects first, then passes everything to the controller's constructor.
' GetAcceptableTypeNames lists the type names a stored package may carry when it is read back.
Imports UUBase
Imports UUBase.Serialization

Namespace Serialization

Public Class AttenuationCalculatorDP
    Inherits AbstractMetaDataDP

    ''' <summary>
    ''' Rows are kept in RowBindingList order. LoadFromDataPackage loops over this list without a
    ''' null check, so it must be set before loading.
    ''' </summary>
    Public Property Datapoints As List(Of AttenuationDatapointDP)
    Public Property Rock As RockDP
    Public Property Explosive As ExplosiveDP
    Public Property IsPPVDataEntry As Boolean
    Public Property isKValuePressure As Boolean
    Public Property isOverlayKValuePressure As Boolean
    Public Property IsCustomDataEntry As Boolean
    Public Property IsSimpleDataEntry As Boolean
    Public Property SelectedRockTypeIndex As Integer
    Public Property RockStrengthRangeSelectedValue As Double
    Public Property KValue As Double
    Public Property KValuePressure As Double
    Public Property BValue As Double
    Public Property KValueOverlay As Double
    Public Property KValueOverlayPressure As Double
    Public Property BValueOverlay As Double
    Public Property Comments As String
    Public Property Name As String

    ''' <summary>
    ''' A null controller gives Nothing, so an absent calculator needs no special case when
    ''' packaged.
    ''' </summary>
    Public Shared Function GetDataPackage(item As AttenuationController) As AttenuationCalculatorDP
        Dim result As AttenuationCalculatorDP

        Dim dp As AttenuationCalculatorDP

        If item Is Nothing Then
            result = Nothing
            Return result
        End If

        result = New AttenuationCalculatorDP()

        ' dp is only a second reference to result, so every assignment below fills the object that
        ' is returned.
        dp = result
        dp.Rock = RockDP.GetDataPackage(item.Rock)
        dp.Explosive = ExplosiveDP.GetDataPackage(item.SelectedExplosive)

        dp.IsPPVDataEntry = item.IsPPVDataEntry
        dp.isOverlayKValuePressure = item.isOverlayKValuePressure
        dp.isKValuePressure = item.isKValuePressure

        dp.IsCustomDataEntry = item.IsCustomDataEntry

        dp.IsSimpleDataEntry = item.IsSimpleDataEntry
        dp.SelectedRockTypeIndex = item.SelectedRockTypeIndex
        dp.RockStrengthRangeSelectedValue = item.RockStrengthRangeSelectedValue

        dp.KValue = item.KValue
        dp.KValuePressure = item.KValuePressure
        dp.BValue = item.BValue
        dp.KValueOverlay = item.KValueOverlay
        dp.KValueOverlayPressure = item.KValueOverlayPressure
        dp.BValueOverlay = item.BValueOverlay
        dp.Comments = item.Comments

        dp.Name = item.Name

        dp.Creator = item.Creator
        dp.CreatedDate = item.CreatedDate
        dp.RemovedDate = item.RemovedDate

        ' A new list is built on each call, so the package holds its own list rather than the
        ' controller's binding list.
        dp.Datapoints = New List(Of AttenuationDatapointDP)
        For Each datapoint As Attenuation.AttenuationDataPoint In item.RowBindingList
            dp.Datapoints.Add(AttenuationDatapointDP.GetDataPackage(datapoint))
        Next

        ' Clearing the alias leaves result untouched, and it still holds the filled package.
        dp = Nothing

        Return result
    End Function

    Public Shared Function LoadFromDataPackage(dp As AttenuationCalculatorDP) As AttenuationController
        Dim result As AttenuationController

        Dim ddp As AttenuationCalculatorDP
        Dim datapoints As List(Of Attenuation.AttenuationDataPoint)
        Dim rock As UUBase.Common.Core.Rock
        Dim explosive As UUBase.Common.Core.Explosive

        If dp Is Nothing Then
            result = Nothing
            Return result
        End If

        ddp = dp

        datapoints = New List(Of Attenuation.AttenuationDataPoint)
        ' Rows are converted one by one in stored order, so the rebuilt controller gets them in
        ' the same sequence.
        For Each datapoint As AttenuationDatapointDP In dp.Datapoints
            datapoints.Add(AttenuationDatapointDP.LoadFromDataPackage(datapoint))
        Next

        rock = RockDP.LoadFromDataPackage(ddp.Rock)
        explosive = ExplosiveDP.LoadFromDataPackage(ddp.Explosive)

        ' The arguments are positional, so their order must match the constructor's parameters.
        ' Here isOverlayKValuePressure comes before isKValuePressure, which is not the order the
        ' properties are declared in. Creator and the dates are not constructor parameters and are
        ' set afterwards through the object initializer.
        result = New AttenuationController(
            datapoints, rock, explosive, ddp.IsPPVDataEntry, ddp.isOverlayKValuePressure, ddp.isKValuePressure,
            ddp.IsCustomDataEntry, ddp.IsSimpleDataEntry, ddp.SelectedRockTypeIndex, ddp.RockStrengthRangeSelectedValue,
            ddp.KValue, ddp.KValuePressure, ddp.BValue, ddp.KValueOverlay, ddp.KValueOverlayPressure, ddp.BValueOverlay,
            ddp.Comments, ddp.Name) With {
                .Creator = dp.Creator,
                .CreatedDate = dp.CreatedDate,
                .RemovedDate = dp.RemovedDate
            }

        Return result

    End Function

    ''' <summary>
    ''' An older row-package name is listed alongside the current full type name, so packages stored
    ''' under either name are accepted.
    ''' </summary>
    Public Shared Function GetAcceptableTypeNames() As String()

        Return New String() {
            "Aegis.Serialization.AttenuationCalculatorRowDP",
            GetType(AttenuationCalculatorDP).FullName
            }

    End Function

End Class

End Namespace
