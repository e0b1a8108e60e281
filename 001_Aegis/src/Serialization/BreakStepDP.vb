' Copies a break step's hole diameter, spacing and burden values, overlap flags and results,
' custom static tensile strength choice, selected variation and comments into a flat package that
' can be serialized, and rebuilds a controller from such a package. GetDataPackage reads each
' value off the controller and nests the strength-variation grid through StrengthVariationGridDP.
' LoadFromDataPackage hands every stored value back through the controller's constructor, so both
' methods must carry the same set of values.
Imports Aegis.Serialization
Imports UUBase.Serialization

Namespace Serialization
Public Class BreakStepDP
    Inherits AbstractMetaDataDP


    '   Input Data
    Public Property HoleDiameter As Double

    '   Output Data
    Public Property CalculateSpacingOverlap As Boolean

    Public Property Spacing As Double


    Public Property CalculateBurdenOverlap As Boolean

    Public Property Burden As Double


    Public Property SpacingOverlap As Double

    Public Property BurdenOverlap As Double

    '   Static Tensile Strength
    Public Property UseCustomSTS As Boolean

    Public Property CustomSTS As Double


    Public Property SelectedVariationIndex As Integer


    Public Property GridComments As StrengthVariationGridDP

    Public Property Comments As String

    Public Property Name As String


    Public Overloads Shared Function GetDataPackage(ByVal item As BreakStepController) As BreakStepDP
        Dim dp As New BreakStepDP

        With dp
            .HoleDiameter = item.HoleDiameter

            .CalculateSpacingOverlap = item.CalculateSpacingOverlap
            .Spacing = item.Spacing

            .CalculateBurdenOverlap = item.CalculateBurdenOverlap
            .Burden = item.Burden

            .SpacingOverlap = item.SpacingOverlap
            .BurdenOverlap = item.BurdenOverlap

            .UseCustomSTS = item.UseCustomStaticTensileStrength
            ' The custom strength comes from a method call and is stored whatever UseCustomSTS
            ' says, so a saved value is kept even while the flag is off.
            .CustomSTS = item.GetCustomStaticTensileStrength

            .SelectedVariationIndex = item.SelectedBreakModelVariationIndex

            .GridComments = StrengthVariationGridDP.GetDataPackage(item.StrengthVariationController)
            .Comments = item.Comments
            .Name = item.Name
        End With

        Return dp
    End Function
    ''' <summary>
    ''' A Nothing package gives a Nothing controller rather than an exception. The constructor takes
    ''' Spacing and Burden before the two Calculate flags, unlike the property order, so new values
    ''' must be placed to match the constructor's parameter order.
    ''' </summary>
    Public Overloads Shared Function LoadFromDataPackage(ByVal dp As BreakStepDP) As BreakStepController
        Dim toReturn As BreakStepController

        If dp Is Nothing Then
            toReturn = Nothing
        Else
            toReturn = New BreakStepController(dp.HoleDiameter, dp.Spacing, dp.Burden, dp.CalculateSpacingOverlap, dp.CalculateBurdenOverlap, dp.SpacingOverlap, dp.BurdenOverlap, dp.UseCustomSTS, dp.CustomSTS, dp.SelectedVariationIndex, StrengthVariationGridDP.LoadFromDataPackage(dp.GridComments), dp.Comments, dp.Name)
        End If

        Return toReturn
    End Function

    ''' <summary>
    ''' Returns a one-element array holding only this class's own type name.
    ''' </summary>
    Public Overloads Shared Function GetAcceptableTypeNames() As String()
        Return {GetType(BreakStepDP).Name}
    End Function
End Class
End Namespace
