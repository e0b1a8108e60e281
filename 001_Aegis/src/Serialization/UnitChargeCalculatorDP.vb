' Moves a unit charge length controller's inputs to and from a serializable package: hole
' diameter, burden, the selected explosive and rock, comments and name. The explosive and rock are
' converted through ExplosiveDP and RockDP in both directions. The inherited Creator, CreatedDate
' and RemovedDate are copied after the main values.
Imports UUBase.Serialization

Namespace Serialization

    Public Class UnitChargeCalculatorDP
        Inherits AbstractMetaDataDP


        ' Main input values
        Public Property [HoleDiameter] As System.Double
        Public Property [Burden] As System.Double
        '' Selected items
        Public Property [Explosive] As ExplosiveDP
        Public Property [Rock] As RockDP
        Public Property [Comments] As String
        Public Property [Name] As String

        Public Shared Function GetDataPackage(uc As UnitChargeLengthController) As UnitChargeCalculatorDP
            ' A Nothing controller yields Nothing rather than an empty package.
            If uc Is Nothing Then Return Nothing

            Return New UnitChargeCalculatorDP() With {
                .HoleDiameter = uc.HoleDiameter,
                .Burden = uc.Burden,
                .Explosive = ExplosiveDP.GetDataPackage(uc.SelectedExplosive),
                .Rock = RockDP.GetDataPackage(uc.SelectedRock),
                .Comments = uc.Comments,
                .Name = uc.Name,
                .Creator = uc.Creator,
                .CreatedDate = uc.CreatedDate,
                .RemovedDate = uc.RemovedDate}
        End Function

        Public Shared Function LoadFromDataPackage(so As UnitChargeCalculatorDP) As UnitChargeLengthController
            If so Is Nothing Then Return Nothing

            ' Values reach the constructor by position; HoleDiameter must come before Burden,
            ' since both are Double and a swap would compile unnoticed.
            Return New UnitChargeLengthController(
                so.[HoleDiameter],
            so.[Burden],
            ExplosiveDP.LoadFromDataPackage(so.[Explosive]),
            RockDP.LoadFromDataPackage(so.[Rock]),
            so.[Comments],
            so.[Name]) With {
                .Creator = so.Creator,
                .CreatedDate = so.CreatedDate,
                .RemovedDate = so.RemovedDate
            }
        End Function


        ''' <summary>
        ''' Returns a one-element array holding this class's short type name.
        ''' </summary>
        Public Shared Function GetAcceptableTypeNames() As String()
            Return New String() {GetType(UnitChargeCalculatorDP).Name}
        End Function
    End Class

End Namespace
