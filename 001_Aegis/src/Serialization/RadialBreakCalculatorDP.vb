' Packages a radial break calculator's state into serializable properties and rebuilds a
' BreakController from such a package. GetDataPackage gathers the pattern geometry, overlap
' settings, selected explosive and rock, the custom STS option and the strength variation grid. It
' turns each nested object into its own package through ExplosiveDP, RockDP and
' StrengthVariationGridDP. LoadFromDataPackage runs the reverse: it loads the nested packages
' first, passes every value positionally to the BreakController constructor, and sets the
' inherited creation metadata afterward.
Imports UUBase.Serialization


Namespace Serialization
    Public Class RadialBreakCalculatorDP
        Inherits AbstractMetaDataDP
        '' Main input values
        Public Property [HoleDiameter] As System.Double
        Public Property [CalculateSpacingOverlap] As System.Boolean
        Public Property [Spacing] As System.Double
        Public Property [CalculateBurdenOverlap] As System.Boolean
        Public Property [Burden] As System.Double
        '' Overlap input values always with m
        Public Property [SpacingOverlap] As System.Double
        Public Property [BurdenOverlap] As System.Double
        '' Selected items
        Public Property [Explosive] As ExplosiveDP
        Public Property [Rock] As RockDP
        Public Property [UseCustomSTS] As Boolean
        Public Property [CustomSTS] As Double
        Public Property [SelectedVariationIndex] As System.Int32
        ''' <summary>
        ''' Holds the package built from the controller's StrengthVariationController, not comment
        ''' text.
        ''' </summary>
        Public Property [GridComments] As StrengthVariationGridDP
        Public Property [Comments] As String
        Public Property [Name] As String

        Public Shared Function GetDataPackage(bc As BreakController) As RadialBreakCalculatorDP
            If bc Is Nothing Then Return Nothing

            '' Get current BreakController package
            Dim currentBreakController = New RadialBreakCalculatorDP
            ' The pattern, explosive and rock are each fetched once before packaging; the pattern
            ' may be Nothing, and the explosive and rock go to their packagers as returned.
            Dim basicPattern = bc.GetBasicPattern()
            Dim selectedDatabaseExplosive = bc.GetDatabaseExplosive()
            Dim selectedDatabaseRock = bc.GetDatabaseRock()

            With currentBreakController
                ' Without a basic pattern, HoleDiameter, Spacing and Burden keep the Double
                ' default of 0, so a reload builds a controller with zero geometry.
                If basicPattern IsNot Nothing Then
                    .HoleDiameter = basicPattern.HoleDiameter
                    .Spacing = basicPattern.Spacing
                    .Burden = basicPattern.Burden
                End If

                .CalculateSpacingOverlap = bc.CalculateSpacingOverlap
                .CalculateBurdenOverlap = bc.CalculateBurdenOverlap
                .SpacingOverlap = bc.SpacingOverlap
                .BurdenOverlap = bc.BurdenOverlap

                .Explosive = ExplosiveDP.GetDataPackage(selectedDatabaseExplosive)
                .Rock = RockDP.GetDataPackage(selectedDatabaseRock)
                ' The custom value is stored even when UseCustomSTS is False, so turning the
                ' option back on after a reload brings back the same number.
                .UseCustomSTS = bc.UseCustomStaticTensileStrength
                .CustomSTS = bc.GetCustomStaticTensileStrength()

                .SelectedVariationIndex = bc.SelectedBreakModelVariationIndex
                .Comments = bc.Comments
                .Name = bc.Name
                .GridComments = StrengthVariationGridDP.GetDataPackage(bc.StrengthVariationController)
                .Creator = bc.Creator
                .CreatedDate = bc.CreatedDate
                .RemovedDate = bc.RemovedDate
            End With

            Return currentBreakController
        End Function

        Public Shared Function LoadFromDataPackage(so As RadialBreakCalculatorDP) As BreakController
            If so Is Nothing Then Return Nothing

            ' Nested packages are converted first because the constructor needs the finished rock,
            ' explosive and grid objects.
            Dim loadedRock As UUBase.Common.Core.Rock = RockDP.LoadFromDataPackage(so.Rock)
            Dim expl As UUBase.Common.Core.Explosive = ExplosiveDP.LoadFromDataPackage(so.Explosive)

            Dim scg = StrengthVariationGridDP.LoadFromDataPackage(so.GridComments)

            ' The argument order differs from the property declaration order: the explosive sits
            ' between the geometry and the overlap flags, and the rock comes after the overlaps.
            ' Positions must match the constructor, not the class layout.
            Return New BreakController(
                so.[HoleDiameter],
                so.[Spacing],
                so.[Burden],
                expl,
                so.[CalculateSpacingOverlap],
                so.[CalculateBurdenOverlap],
                so.[SpacingOverlap],
                so.[BurdenOverlap],
                loadedRock,
                so.[UseCustomSTS],
                so.[CustomSTS],
                so.[SelectedVariationIndex],
                scg,
                so.[Comments],
                so.[Name]) With {
                .Creator = so.Creator,
                .CreatedDate = so.CreatedDate,
                .RemovedDate = so.RemovedDate
            }
        End Function

        ''' <summary>
        ''' Returns a one-element array holding only this class's short type name.
        ''' </summary>
        Public Shared Function GetAcceptableTypeNames() As String()
            Return New String() {GetType(RadialBreakCalculatorDP).Name}
        End Function

    End Class
End Namespace
