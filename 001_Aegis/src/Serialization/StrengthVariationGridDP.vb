' Stores and restores only the comment text attached to sixteen result and strength entries of a
' StrengthVariationGridController. GetDataPackage reads each entry's wrapper through
' getCommentForControl, which turns a missing wrapper into a Nothing comment. LoadFromDataPackage
' hands the sixteen strings back to the controller's constructor in the same order as the fields
' are declared. Apart from these comments, nothing else from the controller is kept.
Imports UUBase.Serialization

Namespace Serialization
    ''' <summary>
    ''' Uses public fields rather than properties, and does not inherit the metadata base type, so
    ''' no creator or date information is stored for the grid.
    ''' </summary>
    Public Class StrengthVariationGridDP
        Public PatternBreakRadiusComment As String
        Public PatternBreakTonnageComment As String
        Public PatternBreakPowderFactorVolumeComment As String
        Public PatternBreakPowderFactorMassComment As String
        Public PatternBreakEnergyFactorComment As String
        Public ShatterZoneradiusComment As String
        Public ShatterZonetonnageComment As String
        Public CrushZoneRadiusComment As String
        Public CrushZoneTonnageComment As String
        Public MinimumRadiusComment As String
        Public MinimumTonnageComment As String
        Public MaximumRadiusComment As String
        Public MaximumTonnageComment As String
        Public EquivalentPatternComment As String

        Public InsituTensileStrengthComment As String
        Public InsituCompressiveStrengthComment As String

        ''' <summary>
        ''' Lets one absent wrapper yield a Nothing comment instead of throwing, so a partly filled
        ''' controller can still be packaged.
        ''' </summary>
        Private Shared Function getCommentForControl(ByVal awdl As StrengthVariationAbstractWrapper) As String

            If (awdl Is Nothing) Then
                Return Nothing
            Else
                Return awdl.Comments
            End If

        End Function
        ''' <summary>
        ''' Use (recommended) if you need to archive the object.
        ''' </summary>
        ''' <param name="sv"></param>
        ''' <returns></returns>
        Public Shared Function GetDataPackage(ByVal sv As StrengthVariationGridController) As StrengthVariationGridDP


            ' A Nothing controller gives a Nothing package rather than an empty one.
            If (sv IsNot Nothing) Then
                ' Each entry maps one wrapper to one field; for example, sv.shatter_zone_radius
                ' goes into ShatterZoneradiusComment. Note the irregular casing of that field
                ' name, which must be kept wherever the field is referenced.
                Return New StrengthVariationGridDP With {
                    .PatternBreakRadiusComment = getCommentForControl(sv.pattern_break_radius),
                    .PatternBreakTonnageComment = getCommentForControl(sv.pattern_break_tonnage),
                    .PatternBreakPowderFactorVolumeComment = getCommentForControl(sv.pattern_break_powder_factor_volume),
                    .PatternBreakPowderFactorMassComment = getCommentForControl(sv.pattern_break_powder_factor_mass),
                    .PatternBreakEnergyFactorComment = getCommentForControl(sv.pattern_break_energy_factor),
                    .ShatterZoneradiusComment = getCommentForControl(sv.shatter_zone_radius),
                    .ShatterZonetonnageComment = getCommentForControl(sv.shatter_zone_tonnage),
                    .CrushZoneRadiusComment = getCommentForControl(sv.crush_zone_radius),
                    .CrushZoneTonnageComment = getCommentForControl(sv.crush_zone_tonnage),
                    .MinimumRadiusComment = getCommentForControl(sv.minimum_radius),
                    .MinimumTonnageComment = getCommentForControl(sv.minimum_tonnage),
                    .MaximumRadiusComment = getCommentForControl(sv.maximum_radius),
                    .MaximumTonnageComment = getCommentForControl(sv.maximum_tonnage),
                    .EquivalentPatternComment = getCommentForControl(sv.equivalent_pattern),
                    .InsituTensileStrengthComment = getCommentForControl(sv.insitu_tensile_strength),
                    .InsituCompressiveStrengthComment = getCommentForControl(sv.insitu_compressive_strength)
                }
            Else
                Return Nothing
            End If
        End Function
        ''' <summary>
        ''' Use (recommended) if you need to load an archived object.
        ''' </summary>
        ''' <param name="dp"></param>
        ''' <returns></returns>
        Public Shared Function LoadFromDataPackage(ByVal dp As StrengthVariationGridDP) As StrengthVariationGridController


            ' The sixteen values are passed positionally, so adding, removing or reordering a
            ' field here must match the constructor's parameter order exactly, or comments would
            ' load onto the wrong entries.
            With dp
                Return New StrengthVariationGridController(.PatternBreakRadiusComment,
                                                           .PatternBreakTonnageComment,
                                                           .PatternBreakPowderFactorVolumeComment,
                                                           .PatternBreakPowderFactorMassComment,
                                                           .PatternBreakEnergyFactorComment,
                                                           .ShatterZoneradiusComment,
                                                           .ShatterZonetonnageComment,
                                                           .CrushZoneRadiusComment,
                                                           .CrushZoneTonnageComment,
                                                           .MinimumRadiusComment,
                                                           .MinimumTonnageComment,
                                                           .MaximumRadiusComment,
                                                           .MaximumTonnageComment,
                                                           .EquivalentPatternComment,
                                                           .InsituTensileStrengthComment,
                                                           .InsituCompressiveStrengthComment)
            End With
        End Function
        ''' <summary>
        ''' Return the list of all the acceptable type names for this security object.  Used by Sanitation process.
        ''' </summary>
        ''' <returns></returns>
        Public Shared Function GetAcceptableTypeNames() As String()
            ' The string is a literal, not tied to the class name by the compiler, so renaming the
            ' class leaves this value unchanged.
            Return {"StrengthVariationGridDP"}
        End Function

    End Class
End Namespace
