' Holds the display settings of the stope layout grid in a form that can be serialized, one
' property per setting, and converts them to and from StopeLayoutGrid_Settings. Packaging goes
' through the constructor that copies from a settings object. Loading builds a new settings object
' with an object initializer. Units is kept as an Integer and is cast back to GridUnits on load.
Namespace Serialization
Partial Public Class StopeLayoutGrid_Settings_DP

        ''' <summary>An empty package, for the serializer.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A package holding the values of the given settings; Nothing gives an empty package.</summary>
        Public Sub New(p As StopeLayoutGrid_Settings)
            ' Returning early leaves every property at its default, which is zero for the integers
            ' and False for the flags.
            If p Is Nothing Then Return
            ' NumDecimalDigits is stored as NumDigits here, and ColumnBurdenPreviousUnit below is
            ' stored as ColumnBurdenPrevUnit; LoadFromDataPackage maps both back to their original
            ' names.
            NumDigits = p.NumDecimalDigits
            ShowTrailingZeros = p.ShowTrailingZeros
            ' The unit is stored as its Integer value. For example, a unit with underlying value 2
            ' is saved as 2 and cast back to the same unit on load.
            Units = p.Units
            ColumnBurdenNextUnit = p.ColumnBurdenNextUnit
            ColumnBurdenPrevUnit = p.ColumnBurdenPreviousUnit
            ColumnDistanceStartReferenceLineUnit = p.ColumnDistanceStartReferenceLineUnit
            ColumnDistanceEndReferenceLineUnit = p.ColumnDistanceEndReferenceLineUnit
            ShowBurdenNextColumn = p.ShowBurdenNextColumn
            ShowBurdenPreviousColumn = p.ShowBurdenPreviousColumn
            ShowDistanceEndReferenceLineColumn = p.ShowDistanceEndReferenceLineColumn
            ShowDistanceStartReferenceLineColumn = p.ShowDistanceStartReferenceLineColumn
        End Sub
    Public Property NumDigits As Integer
    Public Property ShowTrailingZeros As Boolean
    Public Property Units As Integer
    Public Property ColumnBurdenNextUnit As Integer
    Public Property ColumnBurdenPrevUnit As Integer
    Public Property ColumnDistanceEndReferenceLineUnit As Integer
    Public Property ColumnDistanceStartReferenceLineUnit As Integer
    Public Property ShowBurdenNextColumn As Boolean
    Public Property ShowBurdenPreviousColumn As Boolean
    Public Property ShowDistanceEndReferenceLineColumn As Boolean
    Public Property ShowDistanceStartReferenceLineColumn As Boolean

    ''' <summary>
    ''' This never returns Nothing: a Nothing item gives a package of default values, while
    ''' LoadFromDataPackage turns a Nothing package into Nothing.
    ''' </summary>
    Public Shared Function GetDataPackage(ByVal item As StopeLayoutGrid_Settings) As StopeLayoutGrid_Settings_DP
        Return New StopeLayoutGrid_Settings_DP(item)
    End Function
    Public Shared Function LoadFromDataPackage(ByVal dp As StopeLayoutGrid_Settings_DP) As StopeLayoutGrid_Settings
        If dp IsNot Nothing Then
            ' CType to an enum does not check the range, so a stored integer that matches no
            ' GridUnits member still loads as that raw value.
            Return New StopeLayoutGrid_Settings With {
                .NumDecimalDigits = dp.NumDigits,
                .ShowTrailingZeros = dp.ShowTrailingZeros,
                .Units = CType(dp.Units, CalteNor.AwesomeGridEnumerations.GridUnits),
                .ColumnBurdenNextUnit = dp.ColumnBurdenNextUnit,
                .ColumnBurdenPreviousUnit = dp.ColumnBurdenPrevUnit,
                .ColumnDistanceStartReferenceLineUnit = dp.ColumnDistanceStartReferenceLineUnit,
                .ColumnDistanceEndReferenceLineUnit = dp.ColumnDistanceEndReferenceLineUnit,
                .ShowBurdenNextColumn = dp.ShowBurdenNextColumn,
                .ShowBurdenPreviousColumn = dp.ShowBurdenPreviousColumn,
                .ShowDistanceEndReferenceLineColumn = dp.ShowDistanceEndReferenceLineColumn,
                .ShowDistanceStartReferenceLineColumn = dp.ShowDistanceStartReferenceLineColumn
            }
        End If
        Return Nothing
    End Function

    Public Shared Function GetAcceptableTypeNames() As String()
        ' This is the full name of the settings type, not of this package class.
        Return {GetType(StopeLayoutGrid_Settings).ToString}
    End Function
End Class
End Namespace
