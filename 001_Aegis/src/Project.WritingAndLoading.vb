' Saves a Project to a binary stream and loads it back from gzip-compressed bytes or files.
' WriteToStream writes a positional layout: first a format number looked up from the target
' release, then each part in a fixed order. Nullable parts are preceded by a Boolean presence
' flag. Cross-references such as stope outlines, reference lines, the active scenario and
' comparison blasts are written as indices into arrays built earlier in the same call.
' LoadFromByteArray and LoadFromFile decompress the input, hand it to the Project stream
' constructor and set the header's Id and Location from a file path, and LoadFromFile also saves a
' recovered copy when loading raises LoadingException. SaveACopy clones the project and, for
' releases below 77, clears slot-deck blast IDs before saving.
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.IO.Compression
Imports calmeZo.Utilities.Helpers
Imports calmeZo.Utilities.Serialization.Binary
Imports UU_CAD
Imports CalteNor.Notification
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Names
Imports UUBase.Common.Serialization
Imports UUBase.RingGeneration

Partial Public Class Project

#Region "Serialization"
	''' <summary>Nothing to prepare before writing: the fields are written as they stand.</summary>
	Private Sub PrepareForWrite()
	End Sub

	''' <summary>The meshes, paths and planes saved with the project are the project's own kinds.</summary>
	Private Function IsAegisMesh(mesh As CADMesh) As Boolean
		' Used as a Where filter, so meshes of other CADMesh types are left out of the saved file
		' and out of the outline indices.
		Return TypeOf mesh Is AegisMesh
	End Function

	Private Function IsAegisPath(path As CADLinearPath) As Boolean
		Return TypeOf path Is AegisPath
	End Function

	Private Function IsAegisPlane(plane As CADPlane) As Boolean
		Return TypeOf plane Is AegisPlane
	End Function

	''' <summary>
	''' The block-model licence option. No licence grants it here (the licence checks stay in
	''' force), so a loaded project drops its block model and field.
	''' </summary>
	Private Shared ReadOnly Property Licensed_Bit_System As Boolean
		Get
			Return False
		End Get
	End Property


	''' <summary>
	''' Values are written in one fixed order with no field tags, so a reader must take them in
	''' exactly this sequence; saveAsReleaseVersion is passed to every nested writer so each part
	''' can choose its layout for that release.
	''' </summary>
	Public Sub WriteToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
		Dim bw As BinaryWriter

		PrepareForWrite()
		bw = New BinaryWriter(outputStream)
		Dim versionToWriteInteger As Integer
		Try
			' Maps the target release to the integer format number through _MemberVersions; any
			' exception from the lookup is rethrown as VersionToWriteNotSupportedException, and
			' nothing has been written to the stream by then.
			versionToWriteInteger = DictionaryHelpers.RetrieveValueFromSparseDictionary(_MemberVersions, CInt(saveAsReleaseVersion)) '05-11-2013 SAVE AS MAP VERSION TO WRITE
		Catch ex As Exception
			Throw New VersionToWriteNotSupportedException(Me)
		End Try

		bw.Write(versionToWriteInteger)
		'
		'WRITE THE VERSION AS AN INTEGER
		'
		Dim versionnumber = If(CInt(saveAsReleaseVersion) = 1000, calmeZo.Aegis.Base.Versions.Releases.Current, saveAsReleaseVersion)
		' 1000 is replaced by Releases.Current before the release number and its name are written,
		' so a save made with 1000 records the actual current release rather than the value 1000.
		bw.Write(CInt(versionnumber))

		'
		'WRITE VERSION AS A STRING
		'
		Dim version_str As String

		version_str = calmeZo.Aegis.Base.Versions.AegisRelease.GetReleaseName(versionnumber)

		' The release name is present only in formats 29 and later; in earlier formats the release
		' number is followed directly by the blast-pattern flag.
		If versionToWriteInteger >= 29 Then bw.Write(version_str)

		bw.Write(m_BlastPatternWasLoaded)

		'
		'WRITE CAD MESHES
		'
		Dim meshArray = _CADMeshes.Where(AddressOf IsAegisMesh).ToArray()

		' The count covers only AegisMesh entries, matching the loop below; if _CADMeshes holds a
		' plain CADMesh and then AegisMesh A, the count is 1 and only A is written.
		bw.Write(meshArray.Count())

		For Each mesh In meshArray
			DirectCast(mesh, AegisMesh).writeToStream(outputStream, saveAsReleaseVersion)
		Next

		' Flush pushes bw's output through to outputStream here and later before the report
		' writers, since nested writers take the stream directly.
		bw.Flush()
		bw.Write(False)

		'
		'WRITE HEADER
		'
		_Header.writeToStream(outputStream, saveAsReleaseVersion)

		' Each optional part follows the same pattern: a Boolean presence flag, then the part's
		' own data only when the flag is True, so a Nothing field costs one byte.
		bw.Write(_Mine IsNot Nothing)
		If _Mine IsNot Nothing Then _Mine.Write(outputStream, saveAsReleaseVersion)

		bw.Write(_Drill IsNot Nothing)
		If _Drill IsNot Nothing Then _Drill.Write(outputStream, saveAsReleaseVersion)

		bw.Write(m_MaxCADStopesLayer)

		bw.Write(_Ore IsNot Nothing)
		If _Ore IsNot Nothing Then _Ore.Write(outputStream, saveAsReleaseVersion)

		bw.Write(_HostRock IsNot Nothing)
		If _HostRock IsNot Nothing Then _HostRock.Write(outputStream, saveAsReleaseVersion)

		bw.Write(_Explosive IsNot Nothing)
		If _Explosive IsNot Nothing Then _Explosive.Write(outputStream, saveAsReleaseVersion)

		bw.Write(m_MaxBlastDistance)
		bw.Write(False)

		'
		'WRITE STOPE LAYOUT PARAMETERS
		'
		bw.Write(_StopeLayoutParameters IsNot Nothing)
		' The five parameter groups are each flagged and written independently, so any subset of
		' them may be Nothing.
		If _StopeLayoutParameters IsNot Nothing Then _StopeLayoutParameters.writeToStream(outputStream, saveAsReleaseVersion)

		bw.Write(_DrillingParameters IsNot Nothing)
		If _DrillingParameters IsNot Nothing Then _DrillingParameters.writeToStream(outputStream, saveAsReleaseVersion)

		bw.Write(_LoadingParameters IsNot Nothing)
		If _LoadingParameters IsNot Nothing Then _LoadingParameters.writeToStream(outputStream, saveAsReleaseVersion)

		bw.Write(_PrimingParameters IsNot Nothing)
		If _PrimingParameters IsNot Nothing Then _PrimingParameters.writeToStream(outputStream, saveAsReleaseVersion)

		bw.Write(_TimingParameters IsNot Nothing)
		If _TimingParameters IsNot Nothing Then _TimingParameters.writeToStream(outputStream, saveAsReleaseVersion)

		'
		'WRITE SCENARIOS
		'
		bw.Write(_Scenarios.Count)

		For Each scenarioItem In _Scenarios
			scenarioItem.WriteToStream(outputStream, saveAsReleaseVersion)

			' Outline encoding: -1 means none, and a value of 0 or more is its index in
			' meshArray. -2 is followed by the mesh written inline. Indices refer to meshArray
			' as filtered above, not to _CADMeshes.
			For Each rs As RingSet In scenarioItem.RingSets
				If rs.StopeOutline Is Nothing Then
					bw.Write(-1)
				ElseIf meshArray.Contains(DirectCast(rs.StopeOutline, CADMesh)) Then
					' Example: with meshArray = [A, B], an outline of B writes 1 even if B sits at
					' index 2 in _CADMeshes; an outline that is not a saved AegisMesh takes the -2
					' branch.
					bw.Write(Array.IndexOf(meshArray, rs.StopeOutline))
				Else
					bw.Write(-2)
					' Inline outlines are written per ring set, so an outline that several ring
					' sets share but that is absent from meshArray is written once for each of
					' them.
					rs.StopeOutline.writeToStream(outputStream, saveAsReleaseVersion)
				End If
			Next

			' A scenario without an entry in m_ScenarioVisibility is written as True.
			If m_ScenarioVisibility.ContainsKey(scenarioItem.ID) Then
				bw.Write(m_ScenarioVisibility(scenarioItem.ID))
			Else
				bw.Write(True) 'JUST IN CASE
			End If
		Next scenarioItem

		' IndexOf gives -1 when ActiveScenario is not found in _Scenarios; the same index is
		' written again after the sequencing parameters.
		bw.Write(_Scenarios.IndexOf(ActiveScenario))

		'
		'WRITE STOPE OUTLINE PLANES
		'
		bw.Write(False)

		' Written as -1 when _DefaultStopeOutline is Nothing or is not among the saved meshes.
		bw.Write(If(_DefaultStopeOutline Is Nothing, -1, Array.IndexOf(meshArray, _DefaultStopeOutline)))

		' Only AegisPath entries are saved, and the reference, target and offset lines are stored
		' as indices into this filtered array, so the array is written before those indices.
		Dim basedepthArray = _CADPaths.Where(AddressOf IsAegisPath).ToArray()

		bw.Write(basedepthArray.Count())

		For Each basedepth In basedepthArray
			DirectCast(basedepth, AegisPath).WriteToStream(outputStream, saveAsReleaseVersion)
		Next

		'
		'WRITE BASEDESIGN INFORMATION
		'
		bw.Write(If(_ReferenceLine Is Nothing, -1, Array.IndexOf(basedepthArray, _ReferenceLine)))

		bw.Write(If(_TargetLine Is Nothing, -1, Array.IndexOf(basedepthArray, _TargetLine)))

		bw.Write(If(_OffsetLine Is Nothing, -1, Array.IndexOf(basedepthArray, _OffsetLine)))

		bw.Write(_SequencingParameters IsNot Nothing)
		If _SequencingParameters IsNot Nothing Then _SequencingParameters.writeToStream(outputStream, saveAsReleaseVersion)

		bw.Write(_Scenarios.IndexOf(ActiveScenario))

		'
		'WRITE PRIMER AND DETONATOR
		'
		bw.Write(_Primer IsNot Nothing)
		If _Primer IsNot Nothing Then _Primer.Write(outputStream, saveAsReleaseVersion)

		bw.Write(_Detonator IsNot Nothing)
		If _Detonator IsNot Nothing Then _Detonator.Write(outputStream, saveAsReleaseVersion)

		'
		'WRITE NAMING CONVENTIONS
		'
		bw.Write(_HoleNamingConvention IsNot Nothing)
		If _HoleNamingConvention IsNot Nothing Then _HoleNamingConvention.Write(outputStream, saveAsReleaseVersion)

		bw.Write(_RingNamingConvention IsNot Nothing)
		If _RingNamingConvention IsNot Nothing Then
			' The convention is cast to SequentialNamingConvention before writing, so any other
			' type here makes DirectCast throw InvalidCastException.
			DirectCast(_RingNamingConvention, SequentialNamingConvention).Write(outputStream, saveAsReleaseVersion)
		End If
		bw.Write(0)

		' The drill direction enum is stored as its integer value.
		bw.Write(CInt(_DrillDirection))

		' The custom angle has no nested writer; it is written inline as start angle, use-end flag
		' and end angle.
		bw.Write(_CustomDrillDirectionAngle IsNot Nothing)
		If _CustomDrillDirectionAngle IsNot Nothing Then
			bw.Write(_CustomDrillDirectionAngle.StartAngle)
			bw.Write(_CustomDrillDirectionAngle.UseEndAngle)
			bw.Write(_CustomDrillDirectionAngle.EndAngle)
		End If

		bw.Write(m_IsViewCentredOverProject)
		bw.Write(m_IsTimeViewupdated)
		bw.Write(m_IsLegendInitialised)
		bw.Write(m_ProcessesRecalcBeforeReportFlag)
		bw.Write(m_IsReportViewUpdated)

		' Each optional string is flagged first because BinaryWriter.Write(String) throws on
		' Nothing; a present string is written with a length prefix.
		bw.Write(m_LansarenUsername IsNot Nothing)
		If m_LansarenUsername IsNot Nothing Then bw.Write(m_LansarenUsername)

		bw.Write(m_LansarenSite IsNot Nothing)
		If m_LansarenSite IsNot Nothing Then bw.Write(m_LansarenSite)

		bw.Write(m_LansarenProjectUUID IsNot Nothing)
		If m_LansarenProjectUUID IsNot Nothing Then bw.Write(m_LansarenProjectUUID)

		bw.Write(m_MineUrl IsNot Nothing)
		If m_MineUrl IsNot Nothing Then bw.Write(m_MineUrl)

		'
		'WRITE BLOCKMODEL AND DISPLAY PARAMETERS
		'
		bw.Write(_BlockModel IsNot Nothing)
		If _BlockModel IsNot Nothing Then _BlockModel.Write(outputStream, saveAsReleaseVersion)

		bw.Write(_Legend IsNot Nothing)
		If _Legend IsNot Nothing Then _Legend.Write(outputStream, saveAsReleaseVersion)

		bw.Write(_blockModelDisplayParameters IsNot Nothing)
		If _blockModelDisplayParameters IsNot Nothing Then
			_blockModelDisplayParameters.Write(outputStream, saveAsReleaseVersion)
		End If

		bw.Flush()

		bw.Write(_blockModelEntity IsNot Nothing)
		If _blockModelEntity IsNot Nothing Then _blockModelEntity.Write(outputStream, saveAsReleaseVersion)

		bw.Write(_field IsNot Nothing)
		If _field IsNot Nothing Then _field.WriteToStream(outputStream, saveAsReleaseVersion)

		'
		'WRITE COMPARISONS
		'
		bw.Write(_Comparisons.Count)

		For Each comparisonItem In _Comparisons
			' Each comparison side is stored as one scenario index plus each blast's index in that
			' scenario's Blasts list, both taken from the side's first blast, so each side needs
			' at least one blast, and a blast from another scenario is written as -1.
			bw.Write(_Scenarios.IndexOf(comparisonItem.LeftBlasts(0).Scenario))
			bw.Write(comparisonItem.LeftBlasts.Count())
			For Each leftBlast In comparisonItem.LeftBlasts
				bw.Write(comparisonItem.LeftBlasts(0).Scenario.Blasts.IndexOf(leftBlast))
			Next

			bw.Write(_Scenarios.IndexOf(comparisonItem.RightBlasts(0).Scenario))
			bw.Write(comparisonItem.RightBlasts.Count())
			For Each rightBlast In comparisonItem.RightBlasts
				bw.Write(comparisonItem.RightBlasts(0).Scenario.Blasts.IndexOf(rightBlast))
			Next

			' The comparison's own data follows its two blast-index lists.
			comparisonItem.Write(outputStream, saveAsReleaseVersion)
		Next

		'
		'WRITE DISPLAY SETTINGS
		'
		Dim displaySettingsJson = JSONHelper.Serialize(Serialization.ProjectDisplaySettingsDP.GetDataPackage(DisplaySettings), Serialization.SerializationBinder.SerializationSettings())
		bw.Write(displaySettingsJson)

		'05 11 2015
		bw.Write(_BinaryReports.Count)
		bw.Flush()
		' Reports write themselves straight to outputStream after the count and a flush.
		For Each report In _BinaryReports
			report.Write(outputStream, saveAsReleaseVersion)
		Next

		Dim planeArray = _CADPlanes.Where(AddressOf IsAegisPlane).ToArray()

		bw.Write(planeArray.Count())

		For Each plane In planeArray
			' Each plane goes through AegisPlaneSerialization and the result is written with the
			' BinaryWriter overload that matches its type, rather than by a writer on the plane
			' itself.
			bw.Write(Serialization.AegisPlaneSerialization.SerializeAegisPlane(DirectCast(plane, AegisPlane)))
		Next

		' This block is gated on the release number itself, unlike the format-number checks around
		' it, and these two property values are written without presence flags.
		If CInt(saveAsReleaseVersion) >= 76 Then
			bw.Write(LansarenUsername) '18-05-2021 save the Lansaren credentials
			bw.Write(LansarenSite)
		End If

		If versionToWriteInteger >= 31 Then
			' Point assets appear only in formats 31 and later, as a count followed by one JSON
			' string per asset.
			bw.Write(PointAssets.Count)
			For Each _p_ In PointAssets
				bw.Write(JSONHelper.Serialize(calmeZo.Aegis.UI.Assets.PointAssetDataPackage.GetDataPackage(_p_), Serialization.SerializationBinder.SerializationSettings()))
			Next
		End If

		' bw is flushed but never closed or disposed, so outputStream stays open for the caller.
		bw.Flush()

	End Sub
#End Region

	''' <param name="bData">The data to load</param>
	Public Shared Function LoadFromByteArray(bData As Byte()) As Project
		Dim result As Project = Nothing

		' A Nothing array returns Nothing instead of throwing.
		If bData Is Nothing Then
			result = Nothing
			GoTo finish
		End If
		'1) Try writing data in memory stream
		Dim loadedProject As Project = Nothing
		Using dataStream As MemoryStream = New MemoryStream(bData, 0, bData.Length)

			dataStream.Write(bData, 0, bData.Length)
			dataStream.Seek(0, SeekOrigin.Begin)

			' The bytes must be gzip-compressed; the Project stream constructor reads the
			' decompressed data through a 4096-byte buffer.
			Using compressionStream As GZipStream = New GZipStream(dataStream, CompressionMode.Decompress)

				Using bufferedInput As BufferedStream = New BufferedStream(compressionStream, 4096)

					loadedProject = New Project(bufferedInput)

					' Id and Location come from the last opened project file name, not from the
					' byte array, and this path sets neither GlobalSettings nor the block-model
					' removal done by LoadFromFile.
					loadedProject.Header.Id = Path.GetFileNameWithoutExtension(Common.Misc.Paths.Last_Opened_Project_file_name)
					loadedProject.Header.Location = Path.GetDirectoryName(Common.Misc.Paths.Last_Opened_Project_file_name)

					' Placed after the header assignments, so any dirty state they set is cleared
					' too.
					loadedProject.ResetIsDirty()

				End Using
			End Using
		End Using

		result = loadedProject

finish:
		Return result
	End Function

	''' <param name="filename">The filename to load</param>
	Public Shared Function LoadFromFile(filename As String, form As Form, global_settings As GlobalSettings) As Project
		Dim result As Project = Nothing

		' A missing file returns Nothing; failures other than LoadingException propagate to the
		' caller.
		If Not File.Exists(filename) Then
			result = Nothing
			GoTo finish
		End If
		Dim loadedProject As Project

		Try

			' Disposing the BufferedStream closes the GZipStream and, through it, the FileStream,
			' so the file is released when loading ends.
			Using bufferedInput As BufferedStream = New BufferedStream(New GZipStream(New FileStream(filename, FileMode.Open, FileAccess.Read), CompressionMode.Decompress), 4096)

				loadedProject = New Project(bufferedInput)

				loadedProject.GlobalSettings = global_settings
				loadedProject.Header.Id = Path.GetFileNameWithoutExtension(filename)
				loadedProject.Header.Location = Path.GetDirectoryName(filename)

				loadedProject.ResetIsDirty()

				If Not (Licensed_Bit_System) Then
					loadedProject.BlockModel = Nothing
					loadedProject.Field = Nothing
				End If

				result = loadedProject
			End Using

		Catch ex As LoadingException(Of Project)

			' LoadingException carries a partly loaded project in Recovered, which is saved beside
			' the original under a new name before being returned.
			Dim recoveredProject As Project = ex.Recovered, s As String
			s = String.Format(My.Resources.UI_Strings.str_Recovered, Path.GetFileNameWithoutExtension(filename))
			' Remove(0, 1) drops the leading dot, so for north.pln the extension passed on is pln.
			Dim extension = Path.GetExtension(filename).Remove(0, 1)
			Dim dir = Path.GetDirectoryName(filename)
			Dim newName = UUBase.Common.files.Paths.GenerateNewFileName(dir, s, extension)
			' Path.Combine puts the copy in the same folder as the file being opened; 1000 is the
			' value that WriteToStream maps to Releases.Current.
			recoveredProject.saveAs(Path.Combine(dir, newName), 1000)

			NotificationManager.DisplaySingleFaddingNotification(My.Resources.UI_Strings.str_Error_opening_Project, My.Resources.UI_Strings.str_Aegis_attempted_to_recover_corrupted, form)

			' Unlike the normal path, no GlobalSettings, header or block-model steps are applied
			' to the recovered project.
			result = recoveredProject

		End Try

finish:
		Return result
	End Function

	Public Sub SaveACopy(filename As String, version As calmeZo.Aegis.Base.Version)

		' Cleanup runs on a clone, so the open project keeps its slot-deck blast IDs when a copy
		' is saved for an older release.
		Dim copy = Clone()
		copy.CleanForOlderVersion(version)
		copy.saveAs(filename, version)

	End Sub

	Public Sub CleanForOlderVersion(version As calmeZo.Aegis.Base.Version)
		' Releases 77 and above keep everything; only older targets get the slot-deck cleanup.
		If CInt(version) >= 77 Then Return

		'clean up slot deck
		For Each _s_ In Scenarios
			For Each _r_ In _s_.RingSets
				For Each _re_ In _r_.RingEntities
					' A ring without a slot has no decks to clean.
					If _re_.Ring.Slot Is Nothing Then Continue For
					' Example: a deck whose charges have BlastId -1 and 4 is reset so both read
					' -1, while a deck with -1 and -1 is left as it is.
					For Each d In _re_.Ring.Slot.Decks
						' Decks none of whose charges is in a blast are skipped; the others get SetAllBlastIDs(-1).
						If d.Charges.All(Function(c) c.BlastId = -1) Then Continue For
						'clear blastid
						d.SetAllBlastIDs(-1)
					Next d
				Next _re_
			Next _r_
		Next _s_

	End Sub

End Class
