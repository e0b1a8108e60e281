' Handles the admin form's docked document tabs and the context menus for the mine, explosive and
' rock grids. Activating, switching, opening and closing tabs all lead to the same handler, which
' decides the active document, sets export for it and selects its item in its grid. The menu
' handlers edit the collections in fileRepository and then refill the matching grid from that
' repository, so the grid shows what the repository holds. New items come from the generic AddItem
' helper and then open in their own item form.
Imports Stroma.Grid
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Data.Core
Imports System.ComponentModel
Imports UUBase.Data.Core.Files

Namespace DBAdmin
Partial Public Class MainForm
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' Source of the Mines, Explosives and Rocks collections that every add, delete, clone and grid
    ''' refill here reads and changes.
    ''' </summary>
    Private fileRepository As CompressedFlatFileRepositoryService

    ''' <summary>
    ''' The close-all button is updated on every call. On activation, a tab counts as the active
    ''' document only if its Tag is an ITabbedDocument and its bar is docked. On deactivation, the
    ''' Tag is used only while the item is still the manager's active item.
    ''' </summary>
    Private Sub DotNetBarManager1_ActiveDockContainerChanged(ctl As Object, e As DevComponents.DotNetBar.ActiveDockContainerChangedEventArgs) Handles DotNetBarManager1.ActiveDockContainerChanged

        If Not e Is Nothing Then
            Dim activeDocument As ITabbedDocument = Nothing
            btn_close_all.Enabled = CountOpenDocuments() > 0

            If (e.IsActive) Then

                Dim CurDockIte As DevComponents.DotNetBar.DockContainerItem = e.Item

                If Not CurDockIte Is Nothing AndAlso Not CurDockIte.Tag Is Nothing AndAlso TypeOf (CurDockIte.Tag) Is ITabbedDocument AndAlso
                    DotNetBarManager1.GetItemBar(CurDockIte).Docked Then
                    activeDocument = CurDockIte.Tag
                End If
            Else
                If e.Item Is DotNetBarManager1.ActiveDockContainerItem Then activeDocument = DotNetBarManager1.ActiveDockContainerItem.Tag
            End If

            ' When no document qualifies, export and grid selection are left as they are.
            If activeDocument IsNot Nothing Then
                EnableExport(activeDocument)
                activeDocument.GridControl.SelectElement(activeDocument.DisplayItem)
            End If
        End If

    End Sub
    ''' <summary>
    ''' The item is taken out of the first bar that holds it, and that bar is removed once it is
    ''' empty. RemoveDockTab is set even when no item came with the event.
    ''' </summary>
    Private Sub DotNetBarManager1_DockTabClosing(sender As System.Object, e As DevComponents.DotNetBar.DockTabClosingEventArgs) Handles DotNetBarManager1.DockTabClosing

        If e.DockContainerItem IsNot Nothing Then

            TryCast(e.DockContainerItem.Tag, Form).Close()

            ' Exit For stops after the first match, so RefreshDockState runs at most once per
            ' closing tab.
            For Each bar As DevComponents.DotNetBar.Bar In DotNetBarManager1.Bars
                If bar.Items.Contains(e.DockContainerItem) Then
                    bar.Items.Remove(e.DockContainerItem)
                    If bar.Items.Count = 0 Then
                        DotNetBarManager1.RemoveBar(bar)
                    End If
                    RefreshDockState()
                    Exit For
                End If
            Next

        End If
        e.RemoveDockTab = True
    End Sub
    ''' <summary>
    ''' The old tab is replayed as deactivated before the new tab is replayed as activated. The new
    ''' tab's export state and grid selection are therefore set last.
    ''' </summary>
    Private Sub DotNetBarManager1_DockTabChange(sender As System.Object, e As DevComponents.DotNetBar.DockTabChangeEventArgs) Handles DotNetBarManager1.DockTabChange

        If Not e.OldTab Is Nothing Then
            DotNetBarManager1_ActiveDockContainerChanged(sender, New DevComponents.DotNetBar.ActiveDockContainerChangedEventArgs(e.OldTab, False))
        End If


        If Not e.NewTab Is Nothing Then
            DotNetBarManager1_ActiveDockContainerChanged(sender, New DevComponents.DotNetBar.ActiveDockContainerChangedEventArgs(e.NewTab, True))
        End If

    End Sub
    ''' <summary>
    ''' The new tab is passed straight through the activation path, so export and grid selection
    ''' follow it as soon as it is created.
    ''' </summary>
    Private Sub OpenDocumentTab(form As Form)
        If form Is Nothing Then Return

        Dim item As DevComponents.DotNetBar.DockContainerItem = Me.DotNetBarManager1.CreateDocumentDockingBar(form)
        DotNetBarManager1_ActiveDockContainerChanged(DotNetBarManager1, New DevComponents.DotNetBar.ActiveDockContainerChangedEventArgs(item, True))
    End Sub
    ''' <summary>
    ''' When no bars remain, EnableExport(Nothing) resets export.
    ''' </summary>
    Private Sub RefreshDockState()
        If DotNetBarManager1.Bars.Count = 0 Then
            EnableExport(Nothing)
        End If
        btn_close_all.Enabled = CountOpenDocuments() > 0
    End Sub
    ''' <summary>
    ''' Builds an unsaved item of any repository type: it gets a new instance from the repository,
    ''' gives it the requested name, then replaces that name with the repository's unique form of
    ''' it. The caller must add the result to the repository itself.
    ''' </summary>
    Private Function AddItem(Of T As {ICoreEntity, IUnique, IModifyUnique, IStreamable, ICloneable, IDirty, New})(ByVal Name As String, ByVal repo As PersistableRepository(Of T)) As T

        Dim cnt As Integer = 1

        While repo.GetItem(New DisplayProviderIdentification(cnt, String.Empty)) IsNot Nothing
            cnt += 1
        End While
        Dim newItem As T = repo.GetNewItem()
        ' The item takes the given name, numbered as GetNewItem numbers one that an item holds.
        newItem.ID = Name
        newItem.ID = repo.GetUniqueName(newItem)
        Return newItem

    End Function
    ''' <summary>
    ''' Delete and export are enabled only when at least one mine row is selected.
    ''' </summary>
    Private Sub Mines_NPG_ContextMenuStrip_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MinesContextMenuStrip.Opening

        Dim HasSelectedElements As Boolean = MinesNPGridControl.SelectedElements.Count > 0

        MinesDeleteToolStripMenuItem.Enabled = HasSelectedElements
        MinesExportToolStripMenuItem.Enabled = HasSelectedElements

    End Sub

    ''' <summary>
    ''' The mine is added to the repository before the grid is refilled, so the refilled grid
    ''' contains it and SelectElement can find it. Then its item form is opened for editing.
    ''' </summary>
    Private Sub MinesAddToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MinesAddToolStripMenuItem.Click
        Dim newMine As UUBase.Common.Core.Mine

        newMine = AddItem(Of UUBase.Common.Core.Mine)(My.Resources.UI_Strings.str_New_Mine, fileRepository.Mines)
        fileRepository.Mines.Add(newMine)
        Common.EnumerableEx.Grid_Refill(MinesNPGridControl, fileRepository.Mines)
        MinesNPGridControl.SelectElement(newMine)
        OpenItemForm(newMine)

    End Sub
    ''' <summary>
    ''' Each mine's item form is closed before the mine leaves the repository. The grid is refilled
    ''' once, after the loop.
    ''' </summary>
    Private Sub MinesDeleteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MinesDeleteToolStripMenuItem.Click
        Dim elements = MinesNPGridControl.SelectedElements

        For Each elem As UUBase.Common.Core.Mine In elements
            CloseItemForm(elem)
            fileRepository.Mines.Remove(elem)
        Next
        Common.EnumerableEx.Grid_Refill(MinesNPGridControl, fileRepository.Mines)

    End Sub
    ''' <summary>
    ''' Each selected mine gets its own save dialog, offering the mine's name as the file name.
    ''' Cancelling one dialog, which gives an empty name, skips only that mine.
    ''' </summary>
    Private Sub MinesExportToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MinesExportToolStripMenuItem.Click

        Dim l = MinesNPGridControl.SelectedElements
        Dim extName = String.Format(My.Resources.UI_Strings.str_Mine_Data_File, ProjectConstants.MineFileExtension)

        For Each item As UUBase.Common.Core.Mine In l
            Dim fileName = Aegis.Common.UserPrompts.SaveFileDialogPrompt(Me, My.Resources.UI_Strings.str_Export_Mine_As, extName, item.Name)
            If Not String.IsNullOrEmpty(fileName) Then Export(item, fileName)
        Next

    End Sub
    ''' <summary>
    ''' Delete and export are enabled only when at least one explosive row is selected.
    ''' </summary>
    Private Sub Explosives_NPG_ContextMenuStrip_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ExplosivesContextMenuStrip.Opening

        Dim HasSelectedElements As Boolean = ExplosivesNPGridControl.SelectedElements.Count > 0

        ExplosivesDeleteToolStripMenuItem.Enabled = HasSelectedElements
        ExplosivesExportToolStripMenuItem.Enabled = HasSelectedElements

    End Sub
    ''' <summary>
    ''' Same order as for mines: add to the repository, refill, select, then open the item form.
    ''' </summary>
    Private Sub ExplosivesAddToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExplosivesAddToolStripMenuItem.Click

        Dim newExplosive As UUBase.Common.Core.Explosive

        newExplosive = AddItem(Of UUBase.Common.Core.Explosive)(My.Resources.UI_Strings.str_explosive1, fileRepository.Explosives)
        fileRepository.Explosives.Add(newExplosive)


        Common.EnumerableEx.Grid_Refill(ExplosivesNPGridControl, fileRepository.Explosives)
        ExplosivesNPGridControl.SelectElement(newExplosive)
        OpenItemForm(newExplosive)

    End Sub
    ''' <summary>
    ''' One save dialog per selected explosive. An empty file name skips that explosive, and the
    ''' loop goes on.
    ''' </summary>
    Private Sub ExplosivesExportToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExplosivesExportToolStripMenuItem.Click

        Dim l = ExplosivesNPGridControl.SelectedElements
        Dim extName = String.Format(My.Resources.UI_Strings.str_Explosive_Data_File, ProjectConstants.ExplosiveFileExtension)
        For Each item As UUBase.Common.Core.Explosive In l
            Dim fileName = Aegis.Common.UserPrompts.SaveFileDialogPrompt(Me, My.Resources.UI_Strings.str_Export_Explosive_As, extName, item.Name)
            If Not String.IsNullOrEmpty(fileName) Then Export(item, fileName)
        Next

    End Sub
    ''' <summary>
    ''' Item forms are closed before their explosives are removed. The grid is refilled and then
    ''' redrawn.
    ''' </summary>
    Private Sub ExplosivesDeleteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExplosivesDeleteToolStripMenuItem.Click

        Dim l = ExplosivesNPGridControl.SelectedElements

        For Each elem As UUBase.Common.Core.Explosive In l
            CloseItemForm(elem)
            fileRepository.Explosives.Remove(elem)
        Next
        Common.EnumerableEx.Grid_Refill(ExplosivesNPGridControl, fileRepository.Explosives)
        ExplosivesNPGridControl.Refresh()

    End Sub
    ''' <summary>
    ''' Each selected explosive is copied with a new UniqueID one above the current maximum. For
    ''' example, with IDs 3, 7 and 5 the copy is asked for ID 8. The maximum is read again on each
    ''' pass, after the last copy has been added.
    ''' </summary>
    Private Sub CloneToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles CloneToolStripMenuItem1.Click

        Dim l = ExplosivesNPGridControl.SelectedElements

        For Each elem In l
            Dim explosives As PersistableRepository(Of UUBase.Common.Core.Explosive)

            explosives = fileRepository.Explosives
            Dim copy As UUBase.Common.Core.Explosive

            copy = CloneWithNewID(CType(elem, UUBase.Common.Core.Explosive), explosives.Items().Select(Function(o) o.UniqueID).Max() + 1)

            ' A Nothing result from CloneWithNewID is skipped, and nothing is added for that
            ' explosive.
            If copy IsNot Nothing Then
                explosives.Add(copy)
            End If


        Next
        Common.EnumerableEx.Grid_Refill(ExplosivesNPGridControl, fileRepository.Explosives)


    End Sub
    ''' <summary>
    ''' Delete and export are enabled only when at least one rock row is selected.
    ''' </summary>
    Private Sub Rocks_NPG_ContextMenuStrip_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles RocksContextMenuStrip.Opening

        Dim HasSelectedElements As Boolean = RocksNPGridControl.SelectedElements.Count > 0

        RocksDeleteToolStripMenuItem.Enabled = HasSelectedElements
        RocksExportToolStripMenuItem.Enabled = HasSelectedElements

    End Sub
    ''' <summary>
    ''' Same order as for mines and explosives: add to the repository, refill, select, then open the
    ''' item form.
    ''' </summary>
    Private Sub RocksAddToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RocksAddToolStripMenuItem.Click

        Dim newRock As Rock

        newRock = AddItem(Of Rock)(My.Resources.UI_Strings.str_Rock, fileRepository.Rocks)
        fileRepository.Rocks.Add(newRock)

        Common.EnumerableEx.Grid_Refill(RocksNPGridControl, fileRepository.Rocks)
        RocksNPGridControl.SelectElement(newRock)
        OpenItemForm(newRock)

    End Sub
    ''' <summary>
    ''' One save dialog per selected rock, offering the rock's name. A cancelled dialog skips only
    ''' that rock.
    ''' </summary>
    Private Sub RocksExportToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RocksExportToolStripMenuItem.Click

        Dim l = RocksNPGridControl.SelectedElements
        Dim extName = String.Format(My.Resources.UI_Strings.str_Rock_Data_File, ProjectConstants.RockFileExtension)

        For Each item As Rock In l
            Dim fileName = Aegis.Common.UserPrompts.SaveFileDialogPrompt(Me, My.Resources.UI_Strings.str_Export_Rock_As, extName, item.Name)
            If Not String.IsNullOrEmpty(fileName) Then Export(item, fileName)
        Next

    End Sub
End Class
End Namespace
