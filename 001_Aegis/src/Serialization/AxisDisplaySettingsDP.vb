' Converts axis display settings to and from a flat data package of plain properties so they can
' be stored and restored. GetDataPackage copies each value field of an AxisDisplaySettings into a
' new package. It turns the three line styles and the label text style into their own packages
' through LineStyle2DP and TextStyleDP. LoadFromDataPackage does the reverse and rebuilds those
' nested styles with the matching LoadFromDataPackage calls. GetAcceptableTypeNames lists the type
' name this package answers to.
Imports Aegis.SettingsFactory.UI.SettingsFactory
Imports Aegis.SettingsFactory.UI.SurveyedHolesPipeline
Imports Aegis.UI.Servers.Logging
Imports CalteNor.AwesomeGridEnumerations

Namespace Serialization
''' <summary>
''' Holds one axis's settings as plain properties, each mirroring the AxisDisplaySettings member of
''' the same name, so a new setting has to be added here and in both conversion methods or it will
''' not survive a save and load.
''' </summary>
Public Class AxisDisplaySettingsDP
    Public Property StepSize As Double
    Public Property MajorStep As Double
    Public Property AutomaticStepSize As Boolean
    Public Property ShowAxis As Boolean
    Public Property ShowMinorGridLines As Boolean
    Public Property ShowMajorGridLines As Boolean
    ''' <summary>
    ''' The three line styles and the label text style are kept as their own package types rather
    ''' than live style objects, which is why both conversion methods route them through the nested
    ''' GetDataPackage and LoadFromDataPackage calls.
    ''' </summary>
    Public Property MinorLineStyle As UUBase.Serialization.LineStyle2DP
    Public Property MajorLineStyle As UUBase.Serialization.LineStyle2DP
    Public Property AxisLineStyle As UUBase.Serialization.LineStyle2DP
    Public Property TextOffsetFromLine As Integer
    Public Property TextOffsetAlongLine As Integer
    Public Property TextAlignment As GDIHelper.TextAlignmentOptions
    Public Property LabelTextStyle As UUBase.Serialization.TextStyleDP
    Public Property LabelPrefix As String
    Public Property LabelSuffix As String
    Public Property ShowGridLabels As Boolean
    Public Property LabelRounding As Double
    Public Property ApplyRounding As Boolean

    ''' <summary>
    ''' p must not be Nothing, because its members are read directly with no check, whereas
    ''' LoadFromDataPackage accepts Nothing and returns Nothing.
    ''' </summary>
    Public Shared Function GetDataPackage(ByVal p As AxisDisplaySettings) As AxisDisplaySettingsDP
        Return New AxisDisplaySettingsDP() With {
            .StepSize = p.StepSize,
            .MajorStep = p.MajorStep,
            .AutomaticStepSize = p.AutomaticStepSize,
            .ShowAxis = p.ShowAxis,
            .ShowMinorGridLines = p.ShowMinorGridLines,
            .ShowMajorGridLines = p.ShowMajorGridLines,
            .MinorLineStyle = UUBase.Serialization.LineStyle2DP.GetDataPackage(p.MinorLineStyle),
            .MajorLineStyle = UUBase.Serialization.LineStyle2DP.GetDataPackage(p.MajorLineStyle),
            .AxisLineStyle = UUBase.Serialization.LineStyle2DP.GetDataPackage(p.AxisLineStyle),
            .TextOffsetFromLine = p.TextOffsetFromLine,
            .TextOffsetAlongLine = p.TextOffsetAlongLine,
            .TextAlignment = p.TextAlignment,
            .LabelTextStyle = UUBase.Serialization.TextStyleDP.GetDataPackage(p.LabelTextStyle),
            .LabelPrefix = p.LabelPrefix,
            .LabelSuffix = p.LabelSuffix,
            .ShowGridLabels = p.ShowGridLabels,
            .LabelRounding = p.LabelRounding,
            .ApplyRounding = p.ApplyRounding
            }
    End Function

    ''' <summary>
    ''' A Nothing package gives Nothing, so when GridDisplaySettingsDP loads a grid whose axis
    ''' package is missing, that axis comes back as Nothing instead of raising an error.
    ''' </summary>
    Public Shared Function LoadFromDataPackage(ByVal dataPackage As AxisDisplaySettingsDP) As AxisDisplaySettings
        If dataPackage Is Nothing Then
            Return Nothing
        End If
        Return New AxisDisplaySettings() With {
            .StepSize = dataPackage.StepSize,
            .MajorStep = dataPackage.MajorStep,
            .AutomaticStepSize = dataPackage.AutomaticStepSize,
            .ShowAxis = dataPackage.ShowAxis,
            .ShowMinorGridLines = dataPackage.ShowMinorGridLines,
            .ShowMajorGridLines = dataPackage.ShowMajorGridLines,
            .MinorLineStyle = UUBase.Serialization.LineStyle2DP.LoadFromDataPackage(dataPackage.MinorLineStyle),
            .MajorLineStyle = UUBase.Serialization.LineStyle2DP.LoadFromDataPackage(dataPackage.MajorLineStyle),
            .AxisLineStyle = UUBase.Serialization.LineStyle2DP.LoadFromDataPackage(dataPackage.AxisLineStyle),
            .TextOffsetFromLine = dataPackage.TextOffsetFromLine,
            .TextOffsetAlongLine = dataPackage.TextOffsetAlongLine,
            .TextAlignment = dataPackage.TextAlignment,
            .LabelTextStyle = UUBase.Serialization.TextStyleDP.LoadFromDataPackage(dataPackage.LabelTextStyle),
            .LabelPrefix = dataPackage.LabelPrefix,
            .LabelSuffix = dataPackage.LabelSuffix,
            .ShowGridLabels = dataPackage.ShowGridLabels,
            .LabelRounding = dataPackage.LabelRounding,
            .ApplyRounding = dataPackage.ApplyRounding
        }
    End Function

    ''' <summary>
    ''' Only this class's own full type name is accepted, unlike GridDisplaySettingsDP, which also
    ''' lists a second name.
    ''' </summary>
    Public Shared Function GetAcceptableTypeNames() As String()
        Return New String() {"Aegis.Serialization.AxisDisplaySettingsDP"}
    End Function
End Class
End Namespace
