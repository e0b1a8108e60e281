' Converts an overlap calculator controller into a flat package of plain properties that can be
' serialized, and rebuilds a controller from such a package. GetDataPackage copies each input,
' plus the inherited Creator, CreatedDate and RemovedDate, onto a new package. LoadFromDataPackage
' passes the same values positionally to the controller's constructor, then sets the three
' inherited values. Both return Nothing when given Nothing, so a missing record passes through
' instead of throwing.
Imports UUBase.Serialization

Namespace Serialization
    Public Class OverlapCalculatorDP
        Inherits AbstractMetaDataDP

        ' Main input values
        Public Property [BreakRadius] As System.Double
        Public Property [Spacing] As System.Double
        Public Property [SpacingOverlap] As System.Double
        ''' <summary>
        ''' Each Calculate flag is stored beside its overlap value, and both are copied whatever the
        ''' flag says, so a reload restores the last entered overlap even when the flag is off.
        ''' </summary>
        Public Property [CalculateSpacingOverlap]() As System.Boolean

        Public Property [Burden] As System.Double
        Public Property [BurdenOverlap] As System.Double
        Public Property [CalculateBurdenOverlap]() As System.Boolean

        Public Property [Comments] As String
        Public Property [Name] As String

        Public Shared Function GetDataPackage(item As OverlapCalculatorController) As OverlapCalculatorDP
            If item Is Nothing Then Return Nothing

            Return New OverlapCalculatorDP() With {
                .BreakRadius = item.BreakRadius,
                .Spacing = item.Spacing,
                .SpacingOverlap = item.SpacingOverlap,
                .CalculateSpacingOverlap = item.CalculateSpacingOverlap,
                .Burden = item.Burden,
                .BurdenOverlap = item.BurdenOverlap,
                .CalculateBurdenOverlap = item.CalculateBurdenOverlap,
                .Comments = item.Comments,
                .Name = item.Name,
                .Creator = item.Creator,
                .CreatedDate = item.CreatedDate,
                .RemovedDate = item.RemovedDate
                }
        End Function


        Public Shared Function LoadFromDataPackage(so As OverlapCalculatorDP) As OverlapCalculatorController
            If so Is Nothing Then Return Nothing

            ' The constructor takes its arguments by position, in the same order as the properties
            ' above; five are Double and two are Boolean, so a reordering here would still compile
            ' but swap values.
            Return New OverlapCalculatorController(
                so.[BreakRadius],
                so.[Spacing],
                so.[SpacingOverlap],
                so.[CalculateSpacingOverlap],
                so.[Burden],
                so.[BurdenOverlap],
                so.[CalculateBurdenOverlap],
                so.[Comments],
             so.[Name]) With {
             .Creator = so.Creator,
             .CreatedDate = so.CreatedDate,
             .RemovedDate = so.RemovedDate
            }
        End Function

        ''' <summary>
        ''' Returns a one-element array holding only this class's short type name, without
        ''' namespace.
        ''' </summary>
        Public Shared Function GetAcceptableTypeNames() As String()
            Return New String() {GetType(OverlapCalculatorDP).Name}
        End Function
    End Class

End Namespace
