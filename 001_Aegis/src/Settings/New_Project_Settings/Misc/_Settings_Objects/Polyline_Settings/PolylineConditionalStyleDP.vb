' Converts a conditional polyline rule to and from a plain property bag for serialization, and
' hands the style to PolylineOptionsDP in both directions.
Imports Aegis.Serialization

Namespace Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings
Public Class PolylineConditionalStyleDP
    Public Property Criteria As String

    Public Property Visible As Boolean

    Public Property Style As PolylineOptionsDP

    Public Shared Function GetDataPackage(p As PolylineConditionalStyle) As PolylineConditionalStyleDP
        Return New PolylineConditionalStyleDP With {
            .Criteria = p.Criteria,
            .Visible = p.Visible,
            .Style = PolylineOptionsDP.GetDataPackage(p.Style)
        }
    End Function

    Public Shared Function LoadFromDataPackage(dataPackage As PolylineConditionalStyleDP) As PolylineConditionalStyle
        ' A missing package yields Nothing, not an empty rule.
        If dataPackage Is Nothing Then Return Nothing
        ' The object initializer runs the rule's property setters, so each assignment goes through
        ' SetProperty before any listener can be attached.
        Return New PolylineConditionalStyle With {
            .Criteria = dataPackage.Criteria,
            .Visible = dataPackage.Visible,
            .Style = PolylineOptionsDP.LoadFromDataPackage(dataPackage.Style)
        }
    End Function

    Public Shared Function GetAcceptableTypeNames() As String()
        ' Only this class's own name is listed as an acceptable type.
        Return {NameOf(PolylineConditionalStyleDP)}
    End Function
End Class
End Namespace
