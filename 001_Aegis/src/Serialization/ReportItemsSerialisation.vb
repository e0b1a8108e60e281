' Converts report and wireframe display settings to and from flat data-package classes and back
' again. Each package class pairs GetDataPackage, which copies values out of a live settings
' object, with LoadFromDataPackage, which builds a new settings object from a package and returns
' Nothing for a Nothing package. Nested styles go through LineStyle2DP, TextStyleDP,
' PolygonStyleDP or PolygonOptionsDP, so each level converts its own children.
' GetAcceptableTypeNames gives the full type name of each package class.
Imports UUBase.Serialization
Imports PSS = Aegis.Settings.New_Project_Settings

Namespace Serialization


    Partial Public Class AdjacentRingsDisplaySettingsDP

        ''' <summary>A package holding the values of the given settings; Nothing gives an empty package.</summary>
        Public Sub New(p As AdjacentRingsReportItemDisplaySettings)
            ' Returning here leaves every property at its default: False, 0 and Nothing for the
            ' style packages.
            If p Is Nothing Then Return
            ShowAdjacentRings = p.ShowAdjacentRings
            ShowAdjacentRingId = p.ShowAdjacentRingId
            ' The ring id position is held as a plain Integer here and cast back to the
            ' RingIdPosition enum on load, so the stored value is the enum's numeric value.
            PositionAdjacentRingId = p.PositionAdjacentRingId
            AdjacentRingTolerance = p.AdjacentRingTolerance
            ' Both line styles and the label text style are nested packages, each made by its own
            ' converter rather than copied as live objects.
            AdjacentRingsHoleStyle = LineStyle2DP.GetDataPackage(p.AdjacentRingsHoleStyle)
            ShowAdjacentReferenceLine = p.ShowAdjacentReferenceLine
            AdjacentRingReferenceLineStyle = LineStyle2DP.GetDataPackage(p.AdjacentRingReferenceLineStyle)
            UsePathReportLineStyle = p.UsePathReportLineStyle
            ShowAdjacentRingHoles = p.ShowAdjacentRingHoles
            ShowAdjacentRingHoleLabels = p.ShowAdjacentRingHoleLabels
            AdjacentRingHoleLabelStyle = TextStyleDP.GetDataPackage(p.AdjacentRingHoleLabelStyle)
        End Sub
        Public Property ShowAdjacentRings As Boolean
        Public Property ShowAdjacentRingId As Boolean
        Public Property PositionAdjacentRingId As Integer
        Public Property AdjacentRingTolerance As Double
        Public Property AdjacentRingsHoleStyle As LineStyle2DP
        Public Property ShowAdjacentReferenceLine As Boolean
        Public Property AdjacentRingReferenceLineStyle As LineStyle2DP
        Public Property UsePathReportLineStyle As Boolean
        Public Property ShowAdjacentRingHoles As Boolean
        Public Property ShowAdjacentRingHoleLabels As Boolean
        Public Property AdjacentRingHoleLabelStyle As TextStyleDP

        ''' <summary>
        ''' Passing a typed Nothing reuses the settings-taking constructor, so an empty package gets
        ''' its defaults from the same code path.
        ''' </summary>
        Public Sub New()
            Me.New(CType(Nothing, AdjacentRingsReportItemDisplaySettings))
        End Sub

        ''' <summary>
        ''' Never returns Nothing, even for a Nothing argument. So GetDataPackage(Nothing) followed
        ''' by LoadFromDataPackage gives a new settings object with default values, not Nothing.
        ''' </summary>
        Public Shared Function GetDataPackage(p As AdjacentRingsReportItemDisplaySettings) As AdjacentRingsDisplaySettingsDP
            Return New AdjacentRingsDisplaySettingsDP(p)
        End Function

        Public Shared Function LoadFromDataPackage(dataPackage As AdjacentRingsDisplaySettingsDP) As AdjacentRingsReportItemDisplaySettings
            If dataPackage Is Nothing Then
                Return Nothing
            Else
                Return New AdjacentRingsReportItemDisplaySettings With {
                        .ShowAdjacentRings = dataPackage.ShowAdjacentRings,
                        .ShowAdjacentRingId = dataPackage.ShowAdjacentRingId,
                        .PositionAdjacentRingId = CType(dataPackage.PositionAdjacentRingId, AdjacentRingsReportItemDisplaySettings.RingIdPosition),
                        .AdjacentRingTolerance = dataPackage.AdjacentRingTolerance,
                        .AdjacentRingsHoleStyle = LineStyle2DP.LoadFromDataPackage(dataPackage.AdjacentRingsHoleStyle),
                        .ShowAdjacentReferenceLine = dataPackage.ShowAdjacentReferenceLine,
                        .AdjacentRingReferenceLineStyle = LineStyle2DP.LoadFromDataPackage(dataPackage.AdjacentRingReferenceLineStyle),
                        .UsePathReportLineStyle = dataPackage.UsePathReportLineStyle,
                        .ShowAdjacentRingHoles = dataPackage.ShowAdjacentRingHoles,
                        .ShowAdjacentRingHoleLabels = dataPackage.ShowAdjacentRingHoleLabels,
                        .AdjacentRingHoleLabelStyle = TextStyleDP.LoadFromDataPackage(dataPackage.AdjacentRingHoleLabelStyle)
                    }
            End If
        End Function

        ''' <summary>
        ''' Lists only this class's full name, namespace included, so moving or renaming the class
        ''' changes the returned string.
        ''' </summary>
        Public Shared Function GetAcceptableTypeNames() As String()
            Return {GetType(AdjacentRingsDisplaySettingsDP).FullName}
        End Function
    End Class

    Public Class PivotNameFormatSettingsDP
        Public Property TextStyle As TextStyleDP
        Public Property Xoffset As Single
        Public Property Yoffset As Single
        Public Property Rotation As Single
        ''' <summary>
        ''' Reads members of settings directly, so a settings object is required. The offsets and
        ''' rotation are copied as Single values unchanged.
        ''' </summary>
        Public Shared Function GetDataPackage(settings As PivotNameFormatSettings) As PivotNameFormatSettingsDP
            Return New PivotNameFormatSettingsDP With {
                        .TextStyle = TextStyleDP.GetDataPackage(settings.TextStyle),
                        .Xoffset = settings.Xoffset,
                        .Yoffset = settings.Yoffset,
                        .Rotation = settings.Rotation
                    }
        End Function

        ''' <summary>
        ''' The Nothing check covers only the package itself. A package whose TextStyle is Nothing
        ''' is passed to TextStyleDP.LoadFromDataPackage as is.
        ''' </summary>
        Public Shared Function LoadFromDataPackage(dataPackage As PivotNameFormatSettingsDP) As PivotNameFormatSettings
            If dataPackage IsNot Nothing Then
                Return New PivotNameFormatSettings With {
                    .TextStyle = TextStyleDP.LoadFromDataPackage(dataPackage.TextStyle),
                    .Xoffset = dataPackage.Xoffset,
                    .Yoffset = dataPackage.Yoffset,
                    .Rotation = dataPackage.Rotation
                    }
            Else
                Return Nothing
            End If
        End Function

        Public Shared Function GetAcceptableTypeNames() As String()
            Return {GetType(PivotNameFormatSettingsDP).FullName}
        End Function
    End Class

    Public Class PolylineOptionsDP
        ''' <summary>
        ''' Maps to OverriddenPolylineStyle on the live options object; the property name differs
        ''' between package and settings.
        ''' </summary>
        Public Property SharedPolylineStyle As LineStyle2DP
        ''' <summary>
        ''' The display mode is kept as the settings' own enum type, unlike the Integer used for the
        ''' ring id position above.
        ''' </summary>
        Public Property PolylineDisplayMode As PSS.Misc._Settings_Objects.WireframeRenderSettings.PolylineOptions.DisplayMode

        Public Shared Function GetDataPackage(ps As PSS.Misc._Settings_Objects.WireframeRenderSettings.PolylineOptions) As PolylineOptionsDP
            ' ps must not be Nothing, because both of its members are read here.
            Return New PolylineOptionsDP With {.SharedPolylineStyle = LineStyle2DP.GetDataPackage(ps.OverriddenPolylineStyle), .PolylineDisplayMode = ps.PolylineDisplayMode}
        End Function

        Public Shared Function LoadFromDataPackage(dataPackage As PolylineOptionsDP) As PSS.Misc._Settings_Objects.WireframeRenderSettings.PolylineOptions
            If dataPackage IsNot Nothing Then
                ' OverriddenPolylineStyle is filled from SharedPolylineStyle, mirroring the
                ' mapping in GetDataPackage.
                Return New PSS.Misc._Settings_Objects.WireframeRenderSettings.PolylineOptions With {.OverriddenPolylineStyle = LineStyle2DP.LoadFromDataPackage(dataPackage.SharedPolylineStyle),
                                                                                                    .PolylineDisplayMode = dataPackage.PolylineDisplayMode}
            Else
                Return Nothing
            End If

        End Function

        Public Shared Function GetAcceptableTypeNames() As String()
            Return {GetType(PolylineOptionsDP).FullName}
        End Function
    End Class

    Public Class PolygonOptionsDP
        ''' <summary>
        ''' Maps to OverriddenPolygonStyle on the live options object and is converted through
        ''' PolygonStyleDP in both directions.
        ''' </summary>
        Public Property SharedPolygonStyle As PolygonStyleDP
        Public Property PolygonDisplayMode As PSS.Misc._Settings_Objects.WireframeRenderSettings.PolygonOptions.DisplayMode

        Public Shared Function GetDataPackage(ps As PSS.Misc._Settings_Objects.WireframeRenderSettings.PolygonOptions) As PolygonOptionsDP
            ' ps must not be Nothing; both its style and its display mode are read directly.
            Return New PolygonOptionsDP With {.SharedPolygonStyle = PolygonStyleDP.GetDataPackage(ps.OverriddenPolygonStyle),
                                              .PolygonDisplayMode = ps.PolygonDisplayMode}
        End Function

        Public Shared Function LoadFromDataPackage(dataPackage As PolygonOptionsDP) As PSS.Misc._Settings_Objects.WireframeRenderSettings.PolygonOptions
            If dataPackage IsNot Nothing Then
                Return New PSS.Misc._Settings_Objects.WireframeRenderSettings.PolygonOptions With {.OverriddenPolygonStyle = PolygonStyleDP.LoadFromDataPackage(dataPackage.SharedPolygonStyle),
                                                                                                   .PolygonDisplayMode = dataPackage.PolygonDisplayMode}
            Else
                Return Nothing
            End If
        End Function

        Public Shared Function GetAcceptableTypeNames() As String()
            Return {GetType(PolygonOptionsDP).FullName}

        End Function
    End Class

    ''' <summary>
    ''' Nests a PolygonOptionsDP, so saving one conditional style runs three converters: this one,
    ''' PolygonOptionsDP and PolygonStyleDP.
    ''' </summary>
    Public Class WireframeConditionalStyleDP
        ''' <summary>
        ''' The criteria text is copied as is in both directions, with no parsing or checks here.
        ''' </summary>
        Public Property Criteria As String
        Public Property SliceVisible As Boolean
        Public Property SliceStyle As PolygonOptionsDP

        ''' <summary>
        ''' p must not be Nothing, and neither may p.SliceStyle, because
        ''' PolygonOptionsDP.GetDataPackage reads members of its argument without a Nothing check.
        ''' </summary>
        Public Shared Function GetDataPackage(p As WireframeConditionalStyle) As WireframeConditionalStyleDP
            Return New WireframeConditionalStyleDP With {
                        .Criteria = p.Criteria,
                        .SliceVisible = p.SliceVisible,
                        .SliceStyle = PolygonOptionsDP.GetDataPackage(p.SliceStyle)
                        }
        End Function

        Public Shared Function LoadFromDataPackage(dataPackage As WireframeConditionalStyleDP) As WireframeConditionalStyle
            If dataPackage Is Nothing Then
                Return Nothing
            Else
                ' A package whose SliceStyle is Nothing loads with SliceStyle Nothing, because
                ' PolygonOptionsDP.LoadFromDataPackage returns Nothing for Nothing.
                Return New WireframeConditionalStyle With {
                    .Criteria = dataPackage.Criteria,
                    .SliceVisible = dataPackage.SliceVisible,
                    .SliceStyle = PolygonOptionsDP.LoadFromDataPackage(dataPackage.SliceStyle)
                    }
            End If
        End Function

        ''' <summary>
        ''' Gives only this class's full name; the nested PolygonOptionsDP has its own
        ''' GetAcceptableTypeNames.
        ''' </summary>
        Public Shared Function GetAcceptableTypeNames() As String()
            Return {GetType(WireframeConditionalStyleDP).FullName}
        End Function

    End Class

End Namespace
