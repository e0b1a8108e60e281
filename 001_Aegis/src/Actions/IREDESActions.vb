' Exports drill rings to IREDES drill-plan XML, either one ring straight to a file or whole ring
' sets and scenarios through modal dialog forms. The single-ring path converts the ring, builds
' the plan document with DRPlanFactory and writes it here. The ring-set, scenario and
' quality-report paths gather converted rings into IREDES.Core.Stope objects and hand them to a
' form. Dialog options live as strings in settings.StringMap. ImportParams fills the IREDESOutput
' form before ShowDialog, and ExportParams writes its values back only after OK, so the two must
' stay in step key for key; the quality-report path reads and writes a smaller set of the same
' keys inline.
Imports Aegis
Imports System.IO
Imports System.Text
Imports Aegis.Common.UserPrompts
Imports calmeZo.Utilities

Namespace Global.Actions
    Module IREDESActions

#Region "Constants"
        ''' <summary>
        ''' Settings keys for the export dialogs. Each text here is the same key that ImportParams,
        ''' ExportParams and the quality-report path spell out as literals, so a renamed key must
        ''' change in both places.
        ''' </summary>
        Private Const KEY_BROWSE_PATH As String = "IREDES_Browse_Path"
        Private Const KEY_SEPARATE_SLOT_HOLES As String = "IREDES_Separate_Slot_Holes"
        Private Const KEY_TRANSFORM_COORDINATES As String = "IREDES_Transform_Coordinates"
        Private Const KEY_USE_REFLINE_INTERSECTION_AS_TRANS_ORIGIN As String =
        "IREDES_UseReferenceLineIntersectionAsTransformationOrigin"
        Private Const KEY_INCLUDED_SURVEY As String = "IREDES_Included_Survey"
        Private Const KEY_FILE_PREFIX As String = "IREDES_File_Prefix"
        Private Const KEY_FILE_SUFFIX As String = "IREDES_File_Suffix"
        Private Const KEY_INCLUDE_NAV_HOLES As String = "IREDES_INCLUDE_NAV_HOLES"
        Private Const KEY_NAV_HOLE_ORIGIN As String = "IREDES_HOLE_ORIGIN"
        Private Const KEY_NAV_HOLE_DIAMETER As String = "IREDES_HOLE_DIAMETER"
        Private Const KEY_BACK_NAV_LABEL As String = "IREDES_BS_LABEL"
        Private Const KEY_FRONT_NAV_LABEL As String = "IREDES_FS_LABEL"
        Private Const KEY_LEFT_NAV_LABEL As String = "IREDES_NAVGRADE_LABEL"
        Private Const KEY_RIGHT_NAV_LABEL As String = "IREDES_NAVREF_LABEL"
        Private Const KEY_HOLE_LINE_START As String = "IREDES_HOLE_LINE_START"
        Private Const KEY_INCLUDED_TUNNEL_PROFILE As String = "IREDES_INCLUDED_TUNNEL_PROFILE"
        Private Const KEY_INCLUDED_OPTION_DATA As String = "IREDES_INCLUDED_OPTION_DATA"
        Private Const KEY_SITE_OPTION_SITE_NAME As String = "IREDES_SITE_OPTION_SITE_NAME"
        Private Const KEY_SITE_OPTION_AREA_NAME As String = "IREDES_SITE_OPTION_AREA_NAME"
        Private Const KEY_SITE_OPTION_LEVEL_NAME As String = "IREDES_SITE_OPTION_LEVEL_NAME"
        ''' <summary>
        ''' The DRFIT spelling is part of the stored key, and changing it here or in the literals
        ''' would stop values already stored under it from being read.
        ''' </summary>
        Private Const KEY_SITE_OPTION_DRFIT_NAME As String = "IREDES_SITE_OPTION_DRFIT_NAME"
#End Region

        <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
        Public Sub ExportRingEntityToIREDESFile(ringEntity As RingEntity, parentForm As System.Windows.Forms.Form)
            ' A missing link anywhere in the ring, ring set and drill chain ends the export
            ' silently, because the drill's manufacturer and ID are needed to build the IREDES
            ' drill below.
            If ringEntity Is Nothing Then Exit Sub
            If ringEntity.RingSet Is Nothing Then Exit Sub
            If ringEntity.RingSet.Drill Is Nothing Then Exit Sub
            Dim fileName As String = UUBase.Common.files.Paths.MakeSafeFilename(String.Format("ring_F45E9636", ringEntity.RingSet.ID, ringEntity.Id), "_"c)
            Dim filePath As String = SaveFileDialogPrompt(parentForm, String.Format(Aegis.My.Resources.UI_Strings.str_Export_to_an_IREDES_file, ringEntity.Id), Aegis.My.Resources.UI_Strings.str_IREDES_Format_xml_xml, fileName)
            ' A null or empty path is treated as a cancelled save, and nothing is written.
            If String.IsNullOrEmpty(filePath) Then Exit Sub
            Dim drill As IREDES.Core.Drill = New IREDES.Core.Drill(ringEntity.RingSet.Drill.Manufacturer, ringEntity.RingSet.Drill.ID)
            Dim ringByVRS = ringEntity.ToIREDESRing()
            ' Conversion may yield Nothing. No file is created in that case, because the
            ' FileStream is opened only after this check.
            If ringByVRS Is Nothing Then Exit Sub
            ' Handedness is taken from the converted ring rather than from the drill, so the plan
            ' follows the ring's own coordinate convention.
            Dim handedness As IREDES.Core.IREDES_Base.CoordinateSystemConvention = ringByVRS.GetHandedness()
            Dim creator = Aegis.My.Resources.UI_Strings.str_Exported_by_Aegis_www_calmezo_ca
            ' The flags are passed to GetDRPLan by position, and their meaning is defined by
            ' DRPlanFactory, so keep their order when editing this call.
            Dim xdoc As System.Xml.Linq.XDocument = IREDES.Core.DRPlanFactory.GetDRPLan(IREDES.Core.DRPlanFactory.DRPPLanVersion.Default, ringByVRS, False, drill, creator, handedness, True, False, False, False, Nothing)
            ' FileMode.Create overwrites a file that already exists at the chosen path, truncating
            ' it first.
            Using fileStream As New FileStream(filePath, FileMode.Create)
                ' False omits the UTF-8 byte-order mark, so the file starts without the three BOM
                ' bytes.
                Dim encoding As New UTF8Encoding(False)
                Dim streamWriter As New StreamWriter(fileStream, encoding)
                xdoc.Save(streamWriter)
            End Using
        End Sub

        <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
        Public Sub ExportStopeToIREDESFile(stope As RingSet, parentForm As System.Windows.Forms.Form, settings As GlobalSettings)
            ' Without a drill there is no manufacturer, ID or transformation to attach, so the
            ' export stops silently.
            If stope Is Nothing OrElse stope.Drill Is Nothing Then Exit Sub

            ' The stope carries the drill's IREDESTransformation cast to the ring transformation
            ' type, while the form below gets a second drill built without it.
            Dim iredesStope = New IREDES.Core.Stope(stope.ID) With {
                    .Drill = New IREDES.Core.Drill(stope.Drill.Manufacturer, stope.Drill.ID, CType(stope.Drill.IREDESTransformation, IREDES.Core.Ring.Transformation))
                }
            For Each ringFromRingSet In stope.RingEntities
                ' A single unnamed ring aborts the whole export after the warning, even if earlier
                ' rings were already converted, and no dialog opens.
                If String.IsNullOrEmpty(ringFromRingSet.Id) Then
                    MessageBox.Show(parentForm, Aegis.My.Resources.UI_Strings.str_One_of_the_rings_doesn_have_valid_name, "Error__Cannot_export_to_IREDES_fi_A632C011", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                Dim ringCoordinateSystem = ringFromRingSet.ToIREDESRing()
                ' Rings that fail conversion are dropped without a message, so the stope can end
                ' up with fewer rings than the ring set, or with none.
                If ringCoordinateSystem IsNot Nothing Then
                    iredesStope.Rings.Add(ringCoordinateSystem)
                End If
            Next

            Using form = New Aegis.UI.IREDESOutput(New List(Of IREDES.Core.Stope)() From {
                    iredesStope
                }, settings.Theme.GradientStartColor, settings.Theme.GradientEndColor, settings)
                form.IsMetric = settings.ActiveProject.Metric
                form.AllowUserToEditRingCoordinateSystem = True
                form.SelectedDrill = New IREDES.Core.Drill(stope.Drill.Manufacturer, stope.Drill.ID)
                form.RingCoordinateConvention = CType(stope.Drill.IREDESTransformation, IREDES.Core.Ring.Transformation)
                form.StartPosition = FormStartPosition.CenterParent
                ' ImportParams runs after the property assignments above. Its stored values
                ' therefore replace them, including AllowUserToEditRingCoordinateSystem, which it
                ' reads from the transform-coordinates key with a default of True.
                ImportParams(form, settings)
                ' Settings are written back only when the dialog returns OK, so a cancelled dialog
                ' leaves StringMap unchanged.
                If form.ShowDialog(parentForm) = DialogResult.OK Then
                    ExportParams(form, settings)
                End If
            End Using
        End Sub

        <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
        Public Sub ExportScenarioToIREDESFile(scen As Scenario, parentForm As System.Windows.Forms.Form, settings As GlobalSettings)
            ' A scenario with no ring sets is reported to the user, unlike the all-drills-missing
            ' case further down, which exits without a message.
            If scen.RingSets Is Nothing OrElse scen.GetRingSetCount() = 0 Then
                MessageBox.Show(parentForm, Aegis.My.Resources.UI_Strings.str_The_scenario_does_not_contain_any, "Error__Cannot_export_to_IREDES_fi_A632C011", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim list As New List(Of IREDES.Core.Stope)
            ' Stays Nothing unless some ring set has a drill; in that case it becomes the
            ' transformation of the first such set.
            Dim selectedConvention As IREDES.Core.Ring.Transformation = Nothing
            For Each item In scen.RingSets
                Dim stope = New IREDES.Core.Stope(item.ID)
                ' For a ring set without a drill, the stope made on the previous line is discarded
                ' and the set is skipped entirely.
                If item.Drill Is Nothing Then Continue For
                ' list.Count is zero only until the first stope is added, so this picks the first
                ' ring set that has a drill. For example, sets A (no drill), B (T1) and C (T2)
                ' give T1, and SelectedDrill later becomes B's drill.
                If list.Count = 0 Then selectedConvention = CType(item.Drill.IREDESTransformation, IREDES.Core.Ring.Transformation)
                stope.Drill = New IREDES.Core.Drill(item.Drill.Manufacturer, item.Drill.ID, CType(item.Drill.IREDESTransformation, IREDES.Core.Ring.Transformation))
                For Each ringFromRingSet In item.RingEntities
                    ' One unnamed ring in any ring set abandons every stope built so far, and no
                    ' dialog is shown.
                    If String.IsNullOrEmpty(ringFromRingSet.Id) Then
                        MessageBox.Show(parentForm, Aegis.My.Resources.UI_Strings.str_One_of_the_rings_doesn_have_valid_name, "Error__Cannot_export_to_IREDES_fi_A632C011", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                    Dim ringCoordinateSystem = ringFromRingSet.ToIREDESRing()
                    If ringCoordinateSystem IsNot Nothing Then
                        stope.Rings.Add(ringCoordinateSystem)
                    End If
                Next
                list.Add(stope)
            Next

            ' If every ring set lacks a drill, the list is empty and the export ends without a
            ' message.
            If list.Count = 0 Then Exit Sub
            Using form = New Aegis.UI.IREDESOutput(list, settings.Theme.GradientStartColor, settings.Theme.GradientEndColor,
                    settings)
                form.IsMetric = settings.ActiveProject.Metric
                form.AllowUserToEditRingCoordinateSystem = True
                ' PrefixWithStopeName is set only on this multi-stope path; the single-stope
                ' export leaves it at the form's default.
                form.PrefixWithStopeName = True
                ' The dialog's drill and convention come from the first ring set that has a drill,
                ' while each stope in the list keeps its own drill object.
                form.SelectedDrill = list(0).Drill
                form.RingCoordinateConvention = selectedConvention
                form.StartPosition = FormStartPosition.CenterParent
                ImportParams(form, settings)
                If form.ShowDialog(parentForm) = DialogResult.OK Then
                    ExportParams(form, settings)
                End If
            End Using
        End Sub

        <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
        Public Sub ExportRingSetToIREDESQualityReportFile(stope As RingSet, parentForm As System.Windows.Forms.Form, settings As GlobalSettings)
            ' This returns silently when any argument or the drill is missing.
            If stope Is Nothing OrElse parentForm Is Nothing OrElse settings Is Nothing Then Exit Sub
            If stope.Drill Is Nothing Then Exit Sub

            ' Unlike the stope export, no Drill is attached to this stope; the drill reaches the
            ' report form through form.Drill instead.
            Dim iredesStope = New IREDES.Core.Stope(stope.ID)
            For Each ringFromRingSet In stope.RingEntities
                If String.IsNullOrEmpty(ringFromRingSet.Id) Then
                    MessageBox.Show(parentForm, Aegis.My.Resources.UI_Strings.str_One_of_the_rings_doesn_have_valid_name, "Error__Cannot_export_to_IREDES_fi_A632C011", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                ' A ring with zero holes aborts the report before conversion, and rings that
                ' passed earlier are discarded with it.
                If ringFromRingSet.Ring.Holes.Count = 0 Then
                    MessageBox.Show(parentForm, Aegis.My.Resources.UI_Strings.str_One_of_the_rings_contains_no_holes, Aegis.My.Resources.UI_Strings.str_Aegis_IREDES_Quality_Report, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                Dim ringCoordinateSystem = ringFromRingSet.ToIREDESRing()
                If ringCoordinateSystem IsNot Nothing Then
                    iredesStope.Rings.Add(ringCoordinateSystem)
                End If
            Next

            Using form = New Aegis.UI.IREDESQualityReportOutput(New List(Of IREDES.Core.Stope)() From {
                    iredesStope
                }, settings.Theme.GradientStartColor, settings.Theme.GradientEndColor)
                form.IsMetric = settings.ActiveProject.Metric
                form.AllowUserToEditRingCoordinateSystem = True
                form.Drill = New IREDES.Core.Drill(stope.Drill.Manufacturer, stope.Drill.ID)
                form.RingCoordinateConvention = CType(stope.Drill.IREDESTransformation, IREDES.Core.Ring.Transformation)
                form.StartPosition = FormStartPosition.CenterParent

                ' Only five keys are read here. Each is guarded by ContainsKey, so a missing key
                ' leaves the form's own default in place.
                If settings.StringMap.ContainsKey("IREDES_Browse_Path") Then
                    form.DefaultPath = settings.StringMap("IREDES_Browse_Path")
                End If

                If settings.StringMap.ContainsKey("IREDES_Separate_Slot_Holes") Then
                    ' Convert.ToBoolean accepts only True or False text, in any case and with
                    ' surrounding white space, so a stored value in any other form throws here.
                    form.SeparateSlotHoles = Convert.ToBoolean(settings.StringMap("IREDES_Separate_Slot_Holes"))
                End If

                If settings.StringMap.ContainsKey("IREDES_Transform_Coordinates") Then
                    ' This key feeds TransformCoordinates here but
                    ' AllowUserToEditRingCoordinateSystem in ImportParams, so both dialogs share
                    ' one stored value.
                    form.TransformCoordinates = Convert.ToBoolean(settings.StringMap("IREDES_Transform_Coordinates"))
                End If

                If settings.StringMap.ContainsKey("IREDES_File_Prefix") Then
                    form.FilePrefix = settings.StringMap("IREDES_File_Prefix")
                End If

                If settings.StringMap.ContainsKey("IREDES_File_Suffix") Then
                    form.FileSuffix = settings.StringMap("IREDES_File_Suffix")
                End If

                ' On OK, these five values are written back as text. Boolean.ToString gives "True"
                ' or "False", which Convert.ToBoolean reads on the next run.
                If form.ShowDialog(parentForm) = DialogResult.OK Then
                    settings.StringMap("IREDES_Browse_Path") = form.DefaultPath
                    settings.StringMap("IREDES_Separate_Slot_Holes") = form.SeparateSlotHoles.ToString()
                    settings.StringMap("IREDES_Transform_Coordinates") = form.TransformCoordinates.ToString()
                    settings.StringMap("IREDES_File_Prefix") = form.FilePrefix
                    settings.StringMap("IREDES_File_Suffix") = form.FileSuffix
                End If
            End Using
        End Sub

        <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
        Private Sub ImportParams(form As Aegis.UI.IREDESOutput, settings As GlobalSettings)
            ' Either argument being Nothing leaves the form with its own defaults.
            If form Is Nothing OrElse settings Is Nothing Then Exit Sub
            ' Each read pairs a key with a default of the target property's type: String.Empty for
            ' text, False or True for flags, 0 and 0.0 for the numbers, and fixed label text for
            ' the NAV point labels.
            form.DefaultPath = Helpers.DictionaryHelpers.RetrieveValueFromDictionary(settings.StringMap, "IREDES_Browse_Path", String.Empty)
            form.SeparateSlotHoles = Helpers.DictionaryHelpers.RetrieveValueFromDictionary(settings.StringMap, "IREDES_Separate_Slot_Holes", False)
            form.AllowUserToEditRingCoordinateSystem = Helpers.DictionaryHelpers.RetrieveValueFromDictionary(
            settings.StringMap, "IREDES_Transform_Coordinates", True)
            form.UseReferenceLineIntersectionAsTransformationOrigin = Helpers.DictionaryHelpers.RetrieveValueFromDictionary(
            settings.StringMap, "IREDES_UseReferenceLineIntersectionAsTransformationOrigin", True)
            form.IncludeSurveyed = Helpers.DictionaryHelpers.RetrieveValueFromDictionary(settings.StringMap, "IREDES_Included_Survey", False)
            form.FilePrefix = Helpers.DictionaryHelpers.RetrieveValueFromDictionary(settings.StringMap, "IREDES_File_Prefix", String.Empty)
            form.FileSuffix = Helpers.DictionaryHelpers.RetrieveValueFromDictionary(settings.StringMap, "IREDES_File_Suffix", String.Empty)
            form.IncludeNAVHoles = Helpers.DictionaryHelpers.RetrieveValueFromDictionary(settings.StringMap, "IREDES_INCLUDE_NAV_HOLES", False)
            form.NAVHoleOrigin = Helpers.DictionaryHelpers.RetrieveValueFromDictionary(settings.StringMap, "IREDES_HOLE_ORIGIN", 0)
            form.NAVHoleDiameter = Helpers.DictionaryHelpers.RetrieveValueFromDictionary(settings.StringMap, "IREDES_HOLE_DIAMETER", 0.0)
            form.BackNAVPointLabel = Helpers.DictionaryHelpers.RetrieveValueFromDictionary(settings.StringMap, "IREDES_BS_LABEL", "BS")
            form.FrontNAVPointLabel = Helpers.DictionaryHelpers.RetrieveValueFromDictionary(settings.StringMap, "IREDES_FS_LABEL", "FS")
            form.LeftNAVPointLabel = Helpers.DictionaryHelpers.RetrieveValueFromDictionary(settings.StringMap, "IREDES_NAVGRADE_LABEL", "LEFT")
            form.RightNAVPointLabel = Helpers.DictionaryHelpers.RetrieveValueFromDictionary(settings.StringMap, "IREDES_NAVREF_LABEL", "RIGHT")
            Try
                ' HoleLineStart is stored as the enum's integer text (see ExportParams). If this
                ' read or cast throws, the Catch falls back to Collar.
                form.HoleLineStart = CType(Helpers.DictionaryHelpers.RetrieveValueFromDictionary(settings.StringMap, "IREDES_HOLE_LINE_START", 0), Aegis.UI.IREDESOutput.eHoleLineStart)
            Catch ex As Exception
                form.HoleLineStart = Aegis.UI.IREDESOutput.eHoleLineStart.Collar
            End Try

            form.IncludeTunnelProfile = Helpers.DictionaryHelpers.RetrieveValueFromDictionary(settings.StringMap, "IREDES_INCLUDED_TUNNEL_PROFILE", False)
            form.IncludeSiteOptionData = Helpers.DictionaryHelpers.RetrieveValueFromDictionary(settings.StringMap, "IREDES_INCLUDED_OPTION_DATA", False)
            form.SiteName = Helpers.DictionaryHelpers.RetrieveValueFromDictionary(settings.StringMap, "IREDES_SITE_OPTION_SITE_NAME", String.Empty)
            form.AreaName = Helpers.DictionaryHelpers.RetrieveValueFromDictionary(settings.StringMap, "IREDES_SITE_OPTION_AREA_NAME", String.Empty)
            form.LevelName = Helpers.DictionaryHelpers.RetrieveValueFromDictionary(settings.StringMap, "IREDES_SITE_OPTION_LEVEL_NAME", String.Empty)
            form.DriftName = Helpers.DictionaryHelpers.RetrieveValueFromDictionary(settings.StringMap, "IREDES_SITE_OPTION_DRFIT_NAME", String.Empty)
        End Sub

        <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
        Private Sub ExportParams(form As Aegis.UI.IREDESOutput, settings As GlobalSettings)
            ' Either argument being Nothing skips the write-back, leaving earlier stored values as
            ' they were.
            If form Is Nothing OrElse settings Is Nothing Then Exit Sub
            ' Each value is written under the same key ImportParams reads, so a key changed in one
            ' method must change in the other to keep settings round-tripping.
            settings.StringMap("IREDES_Browse_Path") = form.DefaultPath
            settings.StringMap("IREDES_Separate_Slot_Holes") = form.SeparateSlotHoles.ToString()
            ' AllowUserToEditRingCoordinateSystem is stored under the transform-coordinates key,
            ' which the quality-report path also writes from its TransformCoordinates option.
            settings.StringMap("IREDES_Transform_Coordinates") = form.AllowUserToEditRingCoordinateSystem.ToString()
            settings.StringMap("IREDES_UseReferenceLineIntersectionAsTransformationOrigin") = form.
            UseReferenceLineIntersectionAsTransformationOrigin.ToString()
            settings.StringMap("IREDES_Included_Survey") = form.IncludeSurveyed.ToString()
            settings.StringMap("IREDES_File_Prefix") = form.FilePrefix
            settings.StringMap("IREDES_File_Suffix") = form.FileSuffix
            settings.StringMap("IREDES_INCLUDE_NAV_HOLES") = form.IncludeNAVHoles.ToString()
            settings.StringMap("IREDES_HOLE_ORIGIN") = form.NAVHoleOrigin.ToString()
            settings.StringMap("IREDES_HOLE_DIAMETER") = form.NAVHoleDiameter.ToString()
            settings.StringMap("IREDES_BS_LABEL") = form.BackNAVPointLabel
            settings.StringMap("IREDES_FS_LABEL") = form.FrontNAVPointLabel
            settings.StringMap("IREDES_NAVGRADE_LABEL") = form.LeftNAVPointLabel
            settings.StringMap("IREDES_NAVREF_LABEL") = form.RightNAVPointLabel
            ' The enum is saved as its integer value; for example, a member with value 1 becomes
            ' "1", matching the integer default that ImportParams reads back.
            settings.StringMap("IREDES_HOLE_LINE_START") = CInt(form.HoleLineStart).ToString()
            settings.StringMap("IREDES_INCLUDED_TUNNEL_PROFILE") = form.IncludeTunnelProfile.ToString()
            settings.StringMap("IREDES_INCLUDED_OPTION_DATA") = form.IncludeSiteOptionData.ToString()
            settings.StringMap("IREDES_SITE_OPTION_SITE_NAME") = form.SiteName
            settings.StringMap("IREDES_SITE_OPTION_AREA_NAME") = form.AreaName
            settings.StringMap("IREDES_SITE_OPTION_LEVEL_NAME") = form.LevelName
            settings.StringMap("IREDES_SITE_OPTION_DRFIT_NAME") = form.DriftName
        End Sub

    End Module
End Namespace
