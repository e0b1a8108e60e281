' Copies a define-inputs controller's K and B values, rock type index, strength range value,
' selected rock and explosive, and comments into a serializable package, and rebuilds the
' controller from it. The rock and the explosive are nested through RockDP and ExplosiveDP in both
' directions.
Imports Aegis.Serialization
Imports System.Xml.Serialization
Imports UUBase.Serialization

Namespace Serialization
Public Class DefineInputsStepDP


    Public Property KValue As Double
    Public Property BValue As Double
    Public Property SelectedRockTypeIndex As Integer
    Public Property SelectedRockStrengthRangeValue As Double
    Public Property Rock As UUBase.Serialization.RockDP
    Public Property Explosive As UUBase.Serialization.ExplosiveDP
    Public Property Comments As String

    ''' <summary>
    ''' Unlike the loader, this has no null check, so item must not be Nothing.
    ''' </summary>
    Public Overloads Shared Function GetDataPackage(ByVal item As DefineInputsController) As DefineInputsStepDP
        Return New DefineInputsStepDP() With {.KValue = item.KValue,
                                        .BValue = item.BValue,
                                        .SelectedRockTypeIndex = item.SelectedRockTypeIndex,
                                        .SelectedRockStrengthRangeValue = item.SelectedRockStrengthRangeValue,
                                        .Rock = UUBase.Serialization.RockDP.GetDataPackage(item.SelectedRock),
                                        .Explosive = UUBase.Serialization.ExplosiveDP.GetDataPackage(item.SelectedExplosive),
                                        .Comments = item.Comments}
    End Function
    Public Overloads Shared Function LoadFromDataPackage(ByVal dp As DefineInputsStepDP) As DefineInputsController
        Dim toReturn As DefineInputsController

        If dp Is Nothing Then
            toReturn = Nothing
        Else
            ' The arguments follow the property order; a new value needs matching changes here and
            ' in GetDataPackage.
            toReturn = New DefineInputsController(dp.KValue, dp.BValue, dp.SelectedRockTypeIndex, dp.SelectedRockStrengthRangeValue, UUBase.Serialization.RockDP.LoadFromDataPackage(dp.Rock), UUBase.Serialization.ExplosiveDP.LoadFromDataPackage(dp.Explosive), dp.Comments)
        End If

        Return toReturn
    End Function

    ''' <summary>
    ''' Returns a one-element array holding only this class's own type name.
    ''' </summary>
    Public Overloads Shared Function GetAcceptableTypeNames() As String()
        Return {GetType(DefineInputsStepDP).Name}
    End Function

End Class
End Namespace
