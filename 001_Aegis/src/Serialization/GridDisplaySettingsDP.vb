' Packages grid display settings for storage by handing each of the X, Y and Z axes to
' AxisDisplaySettingsDP and copying the single grid visibility flag. Loading reverses the same
' mapping and yields Nothing when no package exists.
Imports Aegis.SettingsFactory.UI.SurveyedHolesPipeline

Namespace Serialization
Public Class GridDisplaySettingsDP
    Public Property XAxisDisplaySettings As AxisDisplaySettingsDP
    Public Property YAxisDisplaySettings As AxisDisplaySettingsDP
    Public Property ZAxisDisplaySettings As AxisDisplaySettingsDP
    Public Property ShowGrid As Boolean

    ''' <summary>
    ''' The flag is saved as ShowGrid although the source property is ShowGridLines, so both methods
    ''' must keep this pairing. p must not be Nothing because its members are read unchecked.
    ''' </summary>
    Public Shared Function GetDataPackage(ByVal p As GridDisplaySettings) As GridDisplaySettingsDP
        Return New GridDisplaySettingsDP() With {
            .XAxisDisplaySettings = AxisDisplaySettingsDP.GetDataPackage(p.XAxisDisplaySettings),
            .YAxisDisplaySettings = AxisDisplaySettingsDP.GetDataPackage(p.YAxisDisplaySettings),
            .ZAxisDisplaySettings = AxisDisplaySettingsDP.GetDataPackage(p.ZAxisDisplaySettings),
            .ShowGrid = p.ShowGridLines
            }
    End Function

    Public Shared Function LoadFromDataPackage(ByVal dataPackage As GridDisplaySettingsDP) As GridDisplaySettings
        If dataPackage IsNot Nothing Then 'just return nothing if we didn't save any graphics settings
            Return New GridDisplaySettings() With {
            .XAxisDisplaySettings = AxisDisplaySettingsDP.LoadFromDataPackage(dataPackage.XAxisDisplaySettings),
            .YAxisDisplaySettings = AxisDisplaySettingsDP.LoadFromDataPackage(dataPackage.YAxisDisplaySettings),
            .ZAxisDisplaySettings = AxisDisplaySettingsDP.LoadFromDataPackage(dataPackage.ZAxisDisplaySettings),
            .ShowGridLines = dataPackage.ShowGrid
                }
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Lists two names, this class's own and Aegis.Serialization.AegisGridDrawerDP, so a package
    ''' stored under either name is reported as acceptable here.
    ''' </summary>
    Public Shared Function GetAcceptableTypeNames() As String()
        Return New String() {"Aegis.Serialization.GridDisplaySettingsDP", "Aegis.Serialization.AegisGridDrawerDP"}
    End Function
End Class
End Namespace
