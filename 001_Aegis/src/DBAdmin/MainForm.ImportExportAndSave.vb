' Moves single catalogue entities between GZip-compressed files and the repositories held by
' _rfService. Imports pick a repository and grid by file extension, and exports pick a save-dialog
' filter by the entity's runtime type. The rock calculator dialogs edit a clone of the rock shown
' in the active docked document, and the stored rock is changed only when the dialog returns OK.
' SaveItem saves only when the service is dirty, then shows a confirmation that a three-second
' timer clears. ExitCode first adds the active project's rocks, explosive, primer and detonator
' where no equal item is stored, and then calls SaveItem.
Imports Aegis.ProjectConstants
Imports Stroma.Grid
Imports System.IO
Imports System.IO.Compression
Imports System.Windows.Forms.Design

Imports DevComponents.DotNetBar
Imports CalteNor
Imports Aegis.DataGridFilters
Imports calmeZo.GlobalResources
Imports Aegis.Base
Imports Aegis.Common

Namespace DBAdmin
Partial Public Class MainForm
	Inherits ChildFormSuperClass

	''' <summary>
	''' Repository service used by every import, default-entry and save path; none of them checks it
	''' for Nothing, so it must be assigned before they run.
	''' </summary>
	Private _rfService As UUBase.Data.Core.Files.CompressedFlatFileRepositoryService
	''' <summary>
	''' SaveItem stops and replaces this timer on each save, so only the newest timer clears the
	''' status label.
	''' </summary>
	Private _statusTimer As Timer

#Region " My.Resources.UI_Strings"
	''' <summary>
	''' Starts with the combined filter for all seven extensions and narrows it to the matched type,
	''' taking that entity's Name as the suggested file name; an item of none of these types keeps
	''' the combined filter and an empty suggested name.
	''' </summary>
	Private Sub ExportItem(item As UUBase.Common.Core.Interfaces.ICoreEntity)
		Dim Filter As String = String.Format(My.Resources.UI_Strings.str_Aegis_Data_Files, MineFileExtension, SupplierFileExtension, ExplosiveFileExtension, RockFileExtension, DetonatorFileExtension, PrimerFileExtension, DrillFileExtension)
		Dim ExportName As String = String.Empty

		If TypeOf item Is UUBase.Common.Core.Mine Then
			ExportName = CType(item, UUBase.Common.Core.Mine).Name
			Filter = String.Format(My.Resources.UI_Strings.str_Mine_Data_File, MineFileExtension)
		ElseIf TypeOf item Is UUBase.Common.Core.Supplier Then
			ExportName = CType(item, UUBase.Common.Core.Supplier).Name
			Filter = String.Format(My.Resources.UI_Strings.str_Supplier_Data_File, SupplierFileExtension)
		ElseIf TypeOf item Is UUBase.Common.Core.Explosive Then
			ExportName = CType(item, UUBase.Common.Core.Explosive).Name
			Filter = String.Format(My.Resources.UI_Strings.str_Explosive_Data_File, ExplosiveFileExtension)
		ElseIf TypeOf item Is UUBase.Common.Core.Rock Then
			ExportName = CType(item, UUBase.Common.Core.Rock).Name
			Filter = String.Format(My.Resources.UI_Strings.str_Rock_Data_File, RockFileExtension)
		ElseIf TypeOf item Is UUBase.Common.Core.Detonator Then
			ExportName = CType(item, UUBase.Common.Core.Detonator).Name
			Filter = String.Format(My.Resources.UI_Strings.str_Detonator_Data_File, DetonatorFileExtension)
		ElseIf TypeOf item Is UUBase.Common.Core.Primer Then
			ExportName = CType(item, UUBase.Common.Core.Primer).Name
			Filter = String.Format(My.Resources.UI_Strings.str_Primer_Data_File, PrimerFileExtension)
		ElseIf TypeOf item Is UUBase.Common.Core.DrillRig Then
			ExportName = CType(item, UUBase.Common.Core.DrillRig).Name
			Filter = String.Format(My.Resources.UI_Strings.str_Drill_Rig_Data_File, DrillFileExtension)
		End If

		' An empty or Nothing file name from the dialog skips the export.
		Dim fileName As String = UserPrompts.SaveFileDialogPrompt(Me, My.Resources.UI_Strings.str_Export_Item, Filter, ExportName)
		If Not String.IsNullOrEmpty(fileName) Then
			Export(item, fileName)
		End If
	End Sub
	''' <summary>
	''' The dialog allows several files to be chosen. They are imported in order, and a load failure
	''' in one stops the rest, because Import rethrows it.
	''' </summary>
	Private Sub ImportButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportButton.Click
		Dim filter As String = String.Format(My.Resources.UI_Strings.str_Aegis_Data_Files, MineFileExtension, SupplierFileExtension, ExplosiveFileExtension, RockFileExtension, DetonatorFileExtension, PrimerFileExtension, DrillFileExtension)
		Dim fileNames() As String = UserPrompts.OpenFileDialogPrompt(Me, My.Resources.UI_Strings.str_Import_Aegis_Data_Files, filter, True)
		If fileNames Is Nothing OrElse fileNames.Length = 0 Then Exit Sub

		For Each filename As String In fileNames
			Import(filename)
		Next
	End Sub
	''' <summary>
	''' The extension is lower-cased before it is compared, so ORE.ABC is tested as .abc. A file
	''' that is missing, or whose extension matches none of the constants, is skipped without a
	''' message.
	''' </summary>
	Private Sub Import(ByVal filename As String)
		If Not File.Exists(filename) Then Exit Sub

		Dim extension As String = Path.GetExtension(filename).ToLower
		If String.Compare(extension, MineFileExtension) = 0 Then
			Import(filename, _rfService.Mines, MinesNPGridControl)
		ElseIf String.Compare(extension, SupplierFileExtension) = 0 Then
			' Nothing is passed as the grid, so a supplier is added to the repository and no grid
			' is refilled.
			Import(filename, _rfService.Suppliers, Nothing)
		ElseIf String.Compare(extension, ExplosiveFileExtension) = 0 Then
			Import(filename, _rfService.Explosives, ExplosivesNPGridControl)
		ElseIf String.Compare(extension, RockFileExtension) = 0 Then
			Import(filename, _rfService.Rocks, RocksNPGridControl)
		ElseIf String.Compare(extension, DetonatorFileExtension) = 0 Then
			Import(filename, _rfService.Detonators, DetonatorsNPGridControl)
		ElseIf String.Compare(extension, PrimerFileExtension) = 0 Then
			Import(filename, _rfService.Primers, PrimersNPGridControl)
		ElseIf String.Compare(extension, DrillFileExtension) = 0 Then
			Import(filename, _rfService.DrillRigs, DrillRigsNPGridControl)
		End If
	End Sub
	''' <summary>
	''' FileMode.Create overwrites an existing file. Disposing the GZipStream at End Using flushes
	''' the compressed data and closes the underlying FileStream. Items are always written in the
	''' most recent format version.
	''' </summary>
	Private Sub Export(ByVal item As UUBase.Common.Core.Interfaces.IStreamable, ByVal filename As String)
		If item Is Nothing OrElse String.IsNullOrEmpty(filename) Then Exit Sub

		Using gzs As New GZipStream(New FileStream(filename, FileMode.Create), CompressionMode.Compress)
			item.Write(gzs, Global.calmeZo.Aegis.Base.Version.MostRecent)
		End Using
	End Sub
	''' <summary>
	''' Reads one entity of type T into a new instance, then adds it to the repository and refills
	''' the grid from the whole repository. Any open or read failure is wrapped in an exception that
	''' names the file and is rethrown, so nothing is added for that file.
	''' </summary>
	Private Sub Import(Of T As {UUBase.Common.Core.Interfaces.IStreamable, UUBase.Common.Core.Interfaces.ICoreEntity, New})(ByVal filename As String, ByRef repository As UUBase.Data.Core.IRepository(Of T), ByVal grid As GridControl)
		Dim item As T
		Try
			Using gzs As New GZipStream(New FileStream(filename, FileMode.Open), CompressionMode.Decompress)
				item = New T
				item.Read(gzs)
			End Using
		Catch ex As Exception
			Throw New Exception(String.Format("Failed to load '{0}'.", filename), ex)
		End Try

		If item IsNot Nothing Then
			repository.Add(item)
			' Suppliers have no grid of their own in this window.
			If grid IsNot Nothing Then Common.EnumerableEx.Grid_Refill(grid, repository)
		End If
	End Sub
#End Region

#Region " Status Bar and GUIDBox Support "
	''' <summary>
	''' Shows the GUID of an IUnique sender in a status label. The label is created on first use and
	''' appended at the end of the strip, with Spring set so it takes the leftover width. Senders
	''' that are not IUnique leave the label unchanged.
	''' </summary>
	Private Sub StoreActiveControlChange(ByVal sender As System.Object)
		If TypeOf sender Is UUBase.Common.Core.Interfaces.IUnique Then
			If GUIDLabel Is Nothing Then
				GUIDLabel = New ToolStripStatusLabel(String.Empty)
				Me.MainStatusStrip.Items.Insert(Me.MainStatusStrip.Items.Count, GUIDLabel)
				GUIDLabel.Spring = True
			End If
			Dim item As UUBase.Common.Core.Interfaces.IUnique = sender
			GUIDLabel.Text = String.Format("GUID: {0}", item.GUID)
		End If
	End Sub
#End Region

#Region " Waveform and Modulus Calculators "
	''' <summary>
	''' The calculator works on a clone, so cancelling the dialog leaves the selected rock
	''' untouched; only OK copies the results back through MergeStrengths.
	''' </summary>
	Private Sub WaveRockCalculator(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim rock As UUBase.Common.Core.Rock = SelectedRock()

		If rock Is Nothing Then Exit Sub

		Using wrc As New Calculators.WaveRockCalculatorForm(_global, rock.Clone)
			wrc.StartPosition = FormStartPosition.CenterParent
			If wrc.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
				MergeStrengths(rock, wrc.Rock)
			End If
		End Using
	End Sub
	''' <summary>
	''' Same clone, then merge-on-OK flow as WaveRockCalculator, using the modulus calculator
	''' dialog.
	''' </summary>
	Private Sub ModulusRockCalculator(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim rock As UUBase.Common.Core.Rock = SelectedRock()

		If rock Is Nothing Then Exit Sub

		Using mrc As New Calculators.ModulusRockCalculatorForm(_global, rock.Clone)
			mrc.StartPosition = FormStartPosition.CenterParent
			If mrc.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
				MergeStrengths(rock, mrc.Rock)
			End If
		End Using
	End Sub

	''' <summary>
	''' Returns Nothing in three cases: there is no active dock item or Tag, the Tag is not an
	''' ITabbedDocument, or the document displays something other than a Rock. The function name
	''' serves as the return variable and is set to Nothing first, so every early exit returns
	''' Nothing.
	''' </summary>
	Private Function SelectedRock() As UUBase.Common.Core.Rock
		Dim dockItem As DockContainerItem = Nothing
		Dim document As ITabbedDocument = Nothing

		SelectedRock = Nothing

		dockItem = DotNetBarManager1.ActiveDockContainerItem
		If dockItem Is Nothing OrElse dockItem.Tag Is Nothing Then Exit Function
		If Not TypeOf dockItem.Tag Is ITabbedDocument Then Exit Function
		document = dockItem.Tag
		If document.DisplayItem Is Nothing Then Exit Function
		If TypeOf document.DisplayItem Is UUBase.Common.Core.Rock Then
			SelectedRock = document.DisplayItem
		End If

	End Function

	''' <summary>
	''' Copies the static, in-situ and dynamic strengths, the density and wave-velocity data sets,
	''' crack velocity, fracture index and the four elastic values from the edited clone onto the
	''' stored rock. No other rock field is touched. Nothing happens when either rock is Nothing or
	''' the two compare Equal.
	''' </summary>
	Private Sub MergeStrengths(ByVal destination As UUBase.Common.Core.Rock, ByVal source As UUBase.Common.Core.Rock)
		If destination Is Nothing OrElse source Is Nothing OrElse destination.Equals(source) Then Exit Sub

		destination.StaticCompressiveStrength = source.StaticCompressiveStrength
		destination.StaticTensileStrength = source.StaticTensileStrength

		destination.DensityDataSet = source.DensityDataSet
		destination.SWaveVelocityDataSet = source.SWaveVelocityDataSet
		destination.PWaveVelocityDataSet = source.PWaveVelocityDataSet

		destination.InsituTensileStrength = source.InsituTensileStrength
		destination.InsituCompressiveStrength = source.InsituCompressiveStrength

		destination.CrackVelocity = source.CrackVelocity
		destination.FractureIndex = source.FractureIndex

		destination.DynamicCompressiveStrength = source.DynamicCompressiveStrength
		destination.DynamicTensileStrength = source.DynamicTensileStrength

		destination.ShearModulus = source.ShearModulus
		destination.BulkModulus = source.BulkModulus
		destination.PoissonsRatio = source.PoissonsRatio
		destination.YoungsModulus = source.YoungsModulus

	End Sub
#End Region

#Region " Print and ScreenCapture "
	Private Sub PrintPreview(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintButton.Click
		PrintPreview()
	End Sub
	Private Sub PrintPreviewItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintPreviewMenuItem.Click
		PrintPreview()
	End Sub
	Private Sub PrintPreview()
		' The active project's header supplies the CreatedBy text; with no project it is empty.
		Dim createdBy As String = String.Empty
		If _global.ActiveProject IsNot Nothing Then createdBy = _global.ActiveProject.Header.CreatedBy
		PrintHelper.DisplayPrintPreview(PrintHelper.CreatePrintableFormDocument(Me, createdBy))
	End Sub
	Private Sub ScreenCapture(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyToClipboardMenuItem.Click
		ScreenCapture()
	End Sub
	Private Sub ScreenCapture()
		' Passing True to SetDataObject keeps the captured image on the clipboard after the
		' application exits.
		Clipboard.SetDataObject(Global.Aegis.Common.ScreenCapture.Capture(Me), True)
	End Sub
#End Region

#Region " Save and Autosave "
	''' <summary>
	''' RepositoryChanged is only set here, never cleared, and Save is called even when the service
	''' is not dirty.
	''' </summary>
	Private Sub SaveRepository()
		If _rfService.IsDirty Then
			RepositoryChanged = True
		End If
		_rfService.Save()
	End Sub
	''' <summary>
	''' Saves and announces only when dirty, so a clean call produces neither a save nor a status
	''' message.
	''' </summary>
	Private Sub SaveItem()
		If _rfService.IsDirty Then
			SaveRepository()
			If _statusTimer IsNot Nothing Then
				_statusTimer.Stop()
				_statusTimer = Nothing
			End If
			MainStatusLabel.Text = My.Resources.UI_Strings.str_Changes_Saved
			_statusTimer = New Timer
			' 3000 ms, so the confirmation stays visible for three seconds.
			_statusTimer.Interval = 3000
			AddHandler _statusTimer.Tick, AddressOf StatusToolStripClear
			_statusTimer.Start()
		End If
	End Sub
	''' <summary>
	''' Stops the timer on its first tick, so the label is cleared once.
	''' </summary>
	Private Sub StatusToolStripClear(ByVal sender As Object, ByVal e As System.EventArgs)
		_statusTimer.Stop()
		MainStatusLabel.Text = String.Empty
	End Sub
#End Region

#Region " Environment Properties Normalised to Base Units "
	''' <summary>
	''' Each project-referenced item is checked on its own, and every addition refills its grid, so
	''' the ore and the host rock can each refill the rock grid. Missing loading or priming
	''' parameters are skipped.
	''' </summary>
	Private Sub SetSetDefaultEntries()
		If _global.ActiveProject Is Nothing Then Exit Sub
		If SetSet(_rfService.Rocks, _global.ActiveProject.Ore) Then
			Common.EnumerableEx.Grid_Refill(RocksNPGridControl, _rfService.Rocks)
		End If
		If SetSet(_rfService.Rocks, _global.ActiveProject.HostRock) Then
			Common.EnumerableEx.Grid_Refill(RocksNPGridControl, _rfService.Rocks)
		End If
		If _global.ActiveProject.LoadingParameters IsNot Nothing AndAlso SetSet(_rfService.Explosives, _global.ActiveProject.LoadingParameters.Explosive) Then
			Common.EnumerableEx.Grid_Refill(ExplosivesNPGridControl, _rfService.Explosives)
		End If
		If _global.ActiveProject.PrimingParameters IsNot Nothing Then
			If SetSet(_rfService.Primers, _global.ActiveProject.PrimingParameters.Primer) Then
				Common.EnumerableEx.Grid_Refill(PrimersNPGridControl, _rfService.Primers)
			End If
			If SetSet(_rfService.Detonators, _global.ActiveProject.PrimingParameters.Detonator) Then
				Common.EnumerableEx.Grid_Refill(DetonatorsNPGridControl, _rfService.Detonators)
			End If
		End If
	End Sub
	''' <summary>
	''' Scans every stored item and compares it to item with Equals; isUnique becomes True when a
	''' match is found. The item is added, and True returned, only when there is no match. For
	''' example, with stored rocks A and B, an ore equal to B returns False, while an ore C is added
	''' and returns True. Nothing returns False and leaves the repository unchanged.
	''' </summary>
	Private Function SetSet(Of T As {ICloneable, UUBase.Common.Core.Interfaces.ICoreEntity, UUBase.Common.Core.Interfaces.IUnique, UUBase.Common.Core.Interfaces.IModifyUnique, UUBase.Common.Core.Interfaces.IStreamable, UUBase.Common.Core.Interfaces.IDirty, New})(ByVal repo As UUBase.Data.Core.PersistableRepository(Of T), ByVal item As T) As Boolean
		If item Is Nothing Then Return False

		Dim isUnique As Boolean = False
		For Each gdpi As UUBase.Data.Core.DisplayProviderIdentification In repo.ItemIDs
			If repo.GetItem(gdpi).Equals(item) Then
				isUnique = True
				Exit For
			End If
		Next
		If Not isUnique Then
			repo.Add(item)
			Return True
		End If
		Return False
	End Function
#End Region

#Region " Timers "
	''' <summary>
	''' Inserts the project's default entries first, then calls the dirty-only save.
	''' </summary>
	Private Sub ExitCode(ByVal sender As System.Object, ByVal e As System.EventArgs)
		SetSetDefaultEntries()
		SaveItem()
	End Sub
#End Region
	''' <summary>
	''' Closing saves pending changes without adding the project's default entries, and it never
	''' sets Cancel.
	''' </summary>
	Private Sub OnClose(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
		SaveItem()

	End Sub
	''' <summary>
	''' Pressing help also saves any pending changes.
	''' </summary>
	Private Sub btn_help_Click(sender As Object, e As EventArgs) Handles btn_help.Click
		SaveItem()
	End Sub
End Class
End Namespace
