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

	''' <summary>
	''' The order of writes below is the file layout. Nothing is tagged, so the reader must
	''' consume every value, flag and count in exactly this sequence.
	''' </summary>
	Public Sub WriteToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
		Dim bw As BinaryWriter

		' When this check is true the method returns before writing anything, leaving the
		' stream empty.
		If k.agb.awqb(12956) Then Return

		awkw()
		bw = New BinaryWriter(outputStream)
		Dim versionToWriteInteger As Integer
		Try
			' Maps the release to the file-format version. Any lookup failure becomes
			' VersionToWriteNotSupportedException.
			versionToWriteInteger = DictionaryHelpers.RetrieveValueFromSparseDictionary(awka, CInt(saveAsReleaseVersion)) '05-11-2013 SAVE AS MAP VERSION TO WRITE
		Catch ex As Exception
			Throw New VersionToWriteNotSupportedException(Me)
		End Try

		bw.Write(versionToWriteInteger)
		'
		'WRITE THE VERSION AS AN INTEGER
		'
		Dim versionnumber = If(CInt(saveAsReleaseVersion) = 1000, calmeZo.Aegis.Base.Versions.Releases.Current, saveAsReleaseVersion)
		' Release 1000 stands for the current release and is written as that release's number.
		bw.Write(CInt(versionnumber))

		'
		'WRITE VERSION AS A STRING
		'
		Dim version_str As String

		version_str = calmeZo.Aegis.Base.Versions.AegisRelease.GetReleaseName(versionnumber)

		' The release name string is present only from format version 29 on.
		If versionToWriteInteger >= 29 Then bw.Write(version_str)

		bw.Write(awii)

		'
		'WRITE CAD MESHES
		'
		Dim meshArray = awil.Where(AddressOf awly).ToArray()

		bw.Write(meshArray.Count())

		For Each mesh In meshArray
			' Nested writers write straight to outputStream, bypassing bw.
			DirectCast(mesh, AegisMesh).writeToStream(outputStream, saveAsReleaseVersion)
		Next

		' Flushing keeps bw's bytes ahead of the bytes nested writers put on outputStream.
		bw.Flush()
		bw.Write(False)

		'
		'WRITE HEADER
		'
		awib.writeToStream(outputStream, saveAsReleaseVersion)

		bw.Write(awis IsNot Nothing)
		If awis IsNot Nothing Then awis.Write(outputStream, saveAsReleaseVersion)

		bw.Write(awju IsNot Nothing)
		If awju IsNot Nothing Then awju.Write(outputStream, saveAsReleaseVersion)

		bw.Write(awiw)

		bw.Write(awit IsNot Nothing)
		If awit IsNot Nothing Then awit.Write(outputStream, saveAsReleaseVersion)

		bw.Write(awiu IsNot Nothing)
		If awiu IsNot Nothing Then awiu.Write(outputStream, saveAsReleaseVersion)

		bw.Write(awjv IsNot Nothing)
		If awjv IsNot Nothing Then awjv.Write(outputStream, saveAsReleaseVersion)

		bw.Write(awiv)
		bw.Write(False)

		'
		'WRITE STOPE LAYOUT PARAMETERS
		'
		bw.Write(awix IsNot Nothing)
		If awix IsNot Nothing Then awix.writeToStream(outputStream, saveAsReleaseVersion)

		bw.Write(awiy IsNot Nothing)
		If awiy IsNot Nothing Then awiy.writeToStream(outputStream, saveAsReleaseVersion)

		bw.Write(awiz IsNot Nothing)
		If awiz IsNot Nothing Then awiz.writeToStream(outputStream, saveAsReleaseVersion)

		bw.Write(awja IsNot Nothing)
		If awja IsNot Nothing Then awja.writeToStream(outputStream, saveAsReleaseVersion)

		bw.Write(awjb IsNot Nothing)
		If awjb IsNot Nothing Then awjb.writeToStream(outputStream, saveAsReleaseVersion)

		'
		'WRITE SCENARIOS
		'
		bw.Write(awjf.Count)

		For Each scenarioItem In awjf
			scenarioItem.WriteToStream(outputStream, saveAsReleaseVersion)

			' Outline encoding: -1 means none, and a value of 0 or more is its index in
			' meshArray. -2 is followed by the mesh written inline. Indices refer to meshArray
			' as filtered above, not to awil.
			For Each rs As RingSet In scenarioItem.RingSets
				If rs.StopeOutline Is Nothing Then
					bw.Write(-1)
				ElseIf meshArray.Contains(DirectCast(rs.StopeOutline, CADMesh)) Then
					bw.Write(Array.IndexOf(meshArray, rs.StopeOutline))
				Else
					bw.Write(-2)
					rs.StopeOutline.writeToStream(outputStream, saveAsReleaseVersion)
				End If
			Next

			' A scenario without an entry in awhh is written as True.
			If awhh.ContainsKey(scenarioItem.ID) Then
				bw.Write(awhh(scenarioItem.ID))
			Else
				bw.Write(True) 'JUST IN CASE
			End If
		Next scenarioItem

		' The active scenario index is written here and again below. It is -1 when there is
		' none.
		bw.Write(awjf.IndexOf(ActiveScenario))

		'
		'WRITE STOPE OUTLINE PLANES
		'
		bw.Write(False)

		' Written as -1 when awjd is Nothing or is not among the saved meshes.
		bw.Write(If(awjd Is Nothing, -1, Array.IndexOf(meshArray, awjd)))

		Dim basedepthArray = awin.Where(AddressOf awli).ToArray()

		bw.Write(basedepthArray.Count())

		For Each basedepth In basedepthArray
			DirectCast(basedepth, AegisPath).WriteToStream(outputStream, saveAsReleaseVersion)
		Next

		'
		'WRITE BASEDESIGN INFORMATION
		'
		bw.Write(If(awic Is Nothing, -1, Array.IndexOf(basedepthArray, awic)))

		bw.Write(If(awid Is Nothing, -1, Array.IndexOf(basedepthArray, awid)))

		bw.Write(If(awie Is Nothing, -1, Array.IndexOf(basedepthArray, awie)))

		bw.Write(awjc IsNot Nothing)
		If awjc IsNot Nothing Then awjc.writeToStream(outputStream, saveAsReleaseVersion)

		bw.Write(awjf.IndexOf(ActiveScenario))

		'
		'WRITE PRIMER AND DETONATOR
		'
		bw.Write(awjw IsNot Nothing)
		If awjw IsNot Nothing Then awjw.Write(outputStream, saveAsReleaseVersion)

		bw.Write(awjx IsNot Nothing)
		If awjx IsNot Nothing Then awjx.Write(outputStream, saveAsReleaseVersion)

		'
		'WRITE NAMING CONVENTIONS
		'
		bw.Write(awjg IsNot Nothing)
		If awjg IsNot Nothing Then awjg.Write(outputStream, saveAsReleaseVersion)

		bw.Write(awjh IsNot Nothing)
		If awjh IsNot Nothing Then
			DirectCast(awjh, SequentialNamingConvention).Write(outputStream, saveAsReleaseVersion)
		End If
		' A constant 0 is always written here, and the reader must still consume it.
		bw.Write(0)

		bw.Write(CInt(awig))

		bw.Write(awih IsNot Nothing)
		If awih IsNot Nothing Then
			bw.Write(awih.StartAngle)
			bw.Write(awih.UseEndAngle)
			bw.Write(awih.EndAngle)
		End If

		bw.Write(awha)
		bw.Write(awhb)
		bw.Write(awhc)
		bw.Write(awhd)
		bw.Write(awhg)

		bw.Write(awjj IsNot Nothing)
		If awjj IsNot Nothing Then bw.Write(awjj)

		bw.Write(awjk IsNot Nothing)
		If awjk IsNot Nothing Then bw.Write(awjk)

		bw.Write(awjl IsNot Nothing)
		If awjl IsNot Nothing Then bw.Write(awjl)

		bw.Write(awjm IsNot Nothing)
		If awjm IsNot Nothing Then bw.Write(awjm)

		'
		'WRITE BLOCKMODEL AND DISPLAY PARAMETERS
		'
		bw.Write(awjn IsNot Nothing)
		If awjn IsNot Nothing Then awjn.Write(outputStream, saveAsReleaseVersion)

		bw.Write(awjo IsNot Nothing)
		If awjo IsNot Nothing Then awjo.Write(outputStream, saveAsReleaseVersion)

		bw.Write(awjp IsNot Nothing)
		If awjp IsNot Nothing Then
			awjp.Write(outputStream, saveAsReleaseVersion)
		End If

		bw.Flush()

		bw.Write(awjq IsNot Nothing)
		If awjq IsNot Nothing Then awjq.Write(outputStream, saveAsReleaseVersion)

		bw.Write(awjr IsNot Nothing)
		If awjr IsNot Nothing Then awjr.WriteToStream(outputStream, saveAsReleaseVersion)

		'
		'WRITE COMPARISONS
		'
		bw.Write(awjt.Count)

		For Each comparisonItem In awjt
			' LeftBlasts must not be empty. Each blast is indexed within the scenario of
			' LeftBlasts(0), so a blast from another scenario is written as -1.
			bw.Write(awjf.IndexOf(comparisonItem.LeftBlasts(0).Scenario))
			bw.Write(comparisonItem.LeftBlasts.Count())
			For Each leftBlast In comparisonItem.LeftBlasts
				bw.Write(comparisonItem.LeftBlasts(0).Scenario.Blasts.IndexOf(leftBlast))
			Next

			bw.Write(awjf.IndexOf(comparisonItem.RightBlasts(0).Scenario))
			bw.Write(comparisonItem.RightBlasts.Count())
			For Each rightBlast In comparisonItem.RightBlasts
				bw.Write(comparisonItem.RightBlasts(0).Scenario.Blasts.IndexOf(rightBlast))
			Next

			comparisonItem.Write(outputStream, saveAsReleaseVersion)
		Next

		'
		'WRITE DISPLAY SETTINGS
		'
		Dim displaySettingsJson = JSONHelper.Serialize(Serialization.ProjectDisplaySettingsDP.GetDataPackage(DisplaySettings), Serialization.SerializationBinder.SerializationSettings())
		' BinaryWriter length-prefixes the JSON string.
		bw.Write(displaySettingsJson)

		'05 11 2015
		bw.Write(awji.Count)
		bw.Flush()
		For Each report In awji
			report.Write(outputStream, saveAsReleaseVersion)
		Next

		Dim planeArray = awim.Where(AddressOf awlz).ToArray()

		bw.Write(planeArray.Count())

		For Each plane In planeArray
			bw.Write(ad.ey.inr(DirectCast(plane, AegisPlane)))
		Next

		' This check uses the release number, while the point-asset check below uses the
		' format version.
		If CInt(saveAsReleaseVersion) >= 76 Then
			bw.Write(LansarenUsername) '18-05-2021 save the Lansaren credentials
			bw.Write(LansarenSite)
		End If

		' Each point asset is written as its own JSON string after the count.
		If versionToWriteInteger >= 31 Then
			bw.Write(PointAssets.Count)
			For Each _p_ In PointAssets
				bw.Write(JSONHelper.Serialize(calmeZo.Aegis.UI.Assets.PointAssetDataPackage.GetDataPackage(_p_), Serialization.SerializationBinder.SerializationSettings()))
			Next
		End If

		bw.Flush()

	End Sub
#End Region

	''' <param name="bData">The data to load</param>
	Public Shared Function LoadFromByteArray(bData As Byte()) As Project
		Dim result As Project = Nothing

		' Nothing in, Nothing out.
		If bData Is Nothing Then
			result = Nothing
			GoTo finish
		End If
		'1) Try writing data in memory stream
		Dim loadedProject As Project = Nothing
		' Seek back to the start after the write, which leaves the position at the end.
		Using dataStream As MemoryStream = New MemoryStream(bData, 0, bData.Length)

			dataStream.Write(bData, 0, bData.Length)
			dataStream.Seek(0, SeekOrigin.Begin)

			Using compressionStream As GZipStream = New GZipStream(dataStream, CompressionMode.Decompress)

				Using bufferedInput As BufferedStream = New BufferedStream(compressionStream, 4096)

					loadedProject = New Project(bufferedInput)

					' Id and Location come from the last opened project path, not from bData.
					loadedProject.Header.Id = Path.GetFileNameWithoutExtension(Common.Misc.Paths.Last_Opened_Project_file_name)
					loadedProject.Header.Location = Path.GetDirectoryName(Common.Misc.Paths.Last_Opened_Project_file_name)

					' The loaded state counts as unmodified.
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

		' A missing file returns Nothing. Only LoadingException is caught below, so any other
		' read error propagates to the caller.
		If Not File.Exists(filename) Then
			result = Nothing
			GoTo finish
		End If
		Dim loadedProject As Project

		Try

			Using bufferedInput As BufferedStream = New BufferedStream(New GZipStream(New FileStream(filename, FileMode.Open, FileAccess.Read), CompressionMode.Decompress), 4096)

				loadedProject = New Project(bufferedInput)

				loadedProject.GlobalSettings = global_settings
				loadedProject.Header.Id = Path.GetFileNameWithoutExtension(filename)
				loadedProject.Header.Location = Path.GetDirectoryName(filename)

				loadedProject.ResetIsDirty()

				' Without Licensed_Bit_System, the block model and field are dropped right
				' after loading.
				If Not (Licensed_Bit_System) Then
					loadedProject.BlockModel = Nothing
					loadedProject.Field = Nothing
				End If

				result = loadedProject
			End Using

		Catch ex As LoadingException(Of Project)

			' The recovered project is saved beside the original under a generated name, so
			' the damaged file is left untouched.
			Dim recoveredProject As Project = ex.Recovered, s As String
			s = String.Format(My.Resources.UI_Strings.str_Recovered, Path.GetFileNameWithoutExtension(filename))
			Dim extension = Path.GetExtension(filename).Remove(0, 1)
			Dim dir = Path.GetDirectoryName(filename)
			Dim newName = UUBase.Common.files.Paths.GenerateNewFileName(dir, s, extension)
			' 1000 saves the recovered project as the current release.
			recoveredProject.saveAs(Path.Combine(dir, newName), 1000)

			NotificationManager.DisplaySingleFaddingNotification(My.Resources.UI_Strings.str_Error_opening_Project, My.Resources.UI_Strings.str_Aegis_attempted_to_recover_corrupted, form)

			result = recoveredProject

		End Try

finish:
		Return result
	End Function

	Public Sub SaveACopy(filename As String, version As calmeZo.Aegis.Base.Version)

		' Cleaning runs on a clone, so the open project keeps its data whatever version the
		' copy targets.
		Dim copy = Clone()
		copy.CleanForOlderVersion(version)
		copy.saveAs(filename, version)

	End Sub

	Public Sub CleanForOlderVersion(version As calmeZo.Aegis.Base.Version)
		' When this check is false, nothing is cleaned.
		If Not k.agb.awqb(12960) Then Return

		' Releases 77 and later keep slot deck blast ids unchanged.
		If CInt(version) >= 77 Then Return

		'clean up slot deck
		For Each _s_ In Scenarios
			For Each _r_ In _s_.RingSets
				For Each _re_ In _r_.RingEntities
					' Rings without a slot have no decks to clean.
					If _re_.Ring.Slot Is Nothing Then Continue For
					For Each d In _re_.Ring.Slot.Decks
						' Only decks whose own BlastId is already -1 get SetAllBlastIDs(-1).
						If d.BlastId <> -1 Then Continue For
						'clear blastid
						d.SetAllBlastIDs(-1)
					Next d
				Next _re_
			Next _r_
		Next _s_

	End Sub

#Region "private variables"

	Private awha As Boolean
	Private awhb As Boolean
	Private awhc As Boolean
	Private awhd As Boolean
	Private awhg As Boolean
	Private awhh As Dictionary(Of String, Boolean)

	Private awib As ProjectHeader

	Private awic As AegisPath
	Private awid As AegisPath
	Private awie As AegisPath

	Private awig As DrillDirectionType

	Private awih As CustomDrillDirectionAngleValues

	Private awii As Boolean

	Private awil As ObservableCollectionWithElementPropertyChanged(Of CADMesh)
	Private awim As ObservableCollectionWithElementPropertyChanged(Of CADPlane)
	Private awin As ObservableCollectionWithElementPropertyChanged(Of CADLinearPath)

	Private awis As Mine

	Private awit As Rock
	Private awiu As Rock

	Private awiv As Double
	Private awiw As Double

#Region "Parameters classes"

	Private awix As StopeLayoutParameters
	Private awiy As DrillingParameters
	Private awiz As LoadingParameters
	Private awja As PrimingParameters
	Private awjb As TimingParameters
	Private awjc As SequencingParameters
#End Region

	Private awjd As AegisMesh 'Stope outline

	Private awjf As ObservableCollectionWithElementPropertyChanged(Of Scenario)

	Private awjg As SequentialNamingConvention
	Private awjh As RingNamingConvention

	Private awji As ObservableCollection(Of BinaryReport)

	Private awjj As String
	Private awjk As String
	Private awjl As String
	Private awjm As String

	Private awjn As BlockModel
	Private awjo As Legend
	Private awjp As BlockModelDisplayParameters
	Private awjq As BlockModelEntity
	Private awjr As ScalarFieldEntity

	Private awjt As ObservableCollectionWithElementPropertyChanged(Of Comparison)

#Region "Assets"

	Private awju As DrillRig
	Private awjv As Explosive
	Private awjw As Primer
	Private awjx As Detonator

#End Region

	'Given the saveAsReleaseVersion, it returns the version that supports that release
	Private ReadOnly awka As Dictionary(Of Integer, Integer)

#End Region

End Class
