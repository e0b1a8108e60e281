' Menu and context-menu handlers let the user manage rocks, primers, detonators and drill rigs in
' grids backed by one repository service. Each handler reads the selection from the matching grid,
' changes the collection in flatFileRepositoryService, then refills the grid from that collection
' so the grid mirrors the repository. Deleting closes an item's open form before removing the
' item. Adding creates an item through AddItem, stores it, selects it in the refilled grid and
' opens its form. Opening handlers enable selection-dependent menu items.
Imports System.ComponentModel
Imports Aegis.Common
Imports Stroma.Grid
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Data.Core
Imports UUBase.Data.Core.Extensions
Imports UUBase.Data.Core.Files

Namespace DBAdmin
Partial Public Class MainForm
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' Shared by every handler in this file as the single source of each item collection; it is not
    ''' assigned here, so it must be set before any menu is used.
    ''' </summary>
    Private flatFileRepositoryService As CompressedFlatFileRepositoryService

#Region "Rocks"

    Private Sub _Rocks_Delete_Click(sender As Object, e As EventArgs) Handles RocksDeleteToolStripMenuItem.Click
        Dim list = RocksNPGridControl.SelectedElements
        ' Confirmation is asked only when more than one rock is selected; a single rock is deleted
        ' without a prompt, and answering No cancels the whole batch.
        If list.Count > 1 AndAlso
            MessageBox.Show(Me, String.Format(My.Resources.UI_Strings.str_Delete_selected_items, list.Count), k.agb.awqd(25428), MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Return
        End If

        For Each selectedRock As Rock In list
            ' The item's editor form is closed first so no open form keeps editing an object that
            ' is no longer in the repository.
            CloseItemForm(selectedRock)
            flatFileRepositoryService.Rocks.Remove(selectedRock)
        Next

        ' The grid is rebuilt from the repository rather than having rows removed one by one, so
        ' it shows exactly what remains.
        Common.EnumerableEx.Grid_Refill(RocksNPGridControl, flatFileRepositoryService.Rocks)

        RocksNPGridControl.Refresh()
    End Sub


    Private Sub _Rocks_Clone_Click(sender As Object, e As EventArgs) Handles RocksCloneToolStripMenuItem.Click

        For Each selectedRock As Rock In RocksNPGridControl.SelectedElements
            Dim repository = Me.flatFileRepositoryService.Rocks
            ' The new ID is one more than the largest UniqueID now in the repository, and it is
            ' computed again on each pass. If Add places the clone in Items, several selected
            ' rocks get consecutive IDs; with a highest ID of 41, two clones become 42 and 43.
            Dim newRock = CloneWithNewID(selectedRock, repository.Items.Max(Function(oa) oa.UniqueID) + 1)

            ' A clone that comes back as Nothing is skipped and the loop carries on with the next
            ' selected rock.
            If newRock Is Nothing Then Continue For

            repository.Add(newRock)
        Next

        Common.EnumerableEx.Grid_Refill(RocksNPGridControl, Me.flatFileRepositoryService.Rocks)

    End Sub

#End Region

#Region "Primer"

    Private Sub _Primers_Prepare_ContextMenu(sender As Object, e As CancelEventArgs) Handles PrimersContextMenuStrip.Opening
        Dim enableContextMenuItems As Boolean

        Dim list = PrimersNPGridControl.SelectedElements

        ' Export and Delete are enabled only while at least one primer is selected, so their click
        ' handlers always receive a non-empty selection from this menu.
        enableContextMenuItems = list.Count > 0


        Me.ExportPrimerMenuItem.Enabled = enableContextMenuItems

        Me.DeletePrimerMenuItem.Enabled = enableContextMenuItems
    End Sub
    Private Sub AddPrimersMenuItem_Click(sender As Object, e As EventArgs) Handles AddPrimersMenuItem.Click
        ' AddItem receives the display label and the primer collection. The returned primer is
        ' then added to that collection here.
        Dim newPrimer As UUBase.Common.Core.Primer = AddItem(Of UUBase.Common.Core.Primer)(My.Resources.UI_Strings.str_primer2, flatFileRepositoryService.Primers)

        Me.flatFileRepositoryService.Primers.Add(newPrimer)

        Common.EnumerableEx.Grid_Refill(PrimersNPGridControl, Me.flatFileRepositoryService.Primers)

        ' Selecting the new primer only works after the refill above, because the grid must
        ' already contain it.
        PrimersNPGridControl.SelectElement(newPrimer)

        OpenItemForm(newPrimer)
    End Sub
    Private Sub _Primers_ExportItems_Click(sender As Object, e As EventArgs) Handles ExportPrimerMenuItem.Click

        Dim list = PrimersNPGridControl.SelectedElements

        Dim filter = String.Format(My.Resources.UI_Strings.str_Primer_Data_File, ProjectConstants.PrimerFileExtension)

        For Each primerToExport As UUBase.Common.Core.Primer In list
            ' One save dialog opens for each selected primer, with the primer's name as the
            ' default file name and the filter built from the primer file extension.
            Dim filePath = UserPrompts.SaveFileDialogPrompt(Me, My.Resources.UI_Strings.str_Export_Primer_As, filter, primerToExport.Name)

            ' An empty path means that dialog was cancelled; only that primer is skipped, and the
            ' remaining primers are still offered for export.
            If String.IsNullOrEmpty(filePath) Then Continue For

            Export(primerToExport, filePath)
        Next
    End Sub
    Private Sub _Primers_DeleteItems_Click(sender As Object, e As EventArgs) Handles DeletePrimerMenuItem.Click

        Dim list = PrimersNPGridControl.SelectedElements

        ' Unlike rock deletion, no confirmation is asked here, whatever the number of selected
        ' primers.
        For Each primerToDelete As UUBase.Common.Core.Primer In list
            CloseItemForm(primerToDelete)
            flatFileRepositoryService.Primers.Remove(primerToDelete)
        Next

        Common.EnumerableEx.Grid_Refill(PrimersNPGridControl, Me.flatFileRepositoryService.Primers)
        PrimersNPGridControl.Refresh()

    End Sub

    Private Sub _Primers_Clone_Click(sender As Object, e As EventArgs) Handles PrimersCloneToolStripMenuItem.Click

        For Each selectedPrimer As UUBase.Common.Core.Primer In PrimersNPGridControl.SelectedElements
            Dim repository = Me.flatFileRepositoryService.Primers
            ' IDs follow the same max-plus-one rule as rock cloning, recomputed after each clone
            ' is added.
            Dim newPrimer As UUBase.Common.Core.Primer = CloneWithNewID(selectedPrimer, repository.Items.Max(Function(oa) oa.UniqueID) + 1)

            If newPrimer Is Nothing Then Continue For

            repository.Add(newPrimer)
        Next

        Common.EnumerableEx.Grid_Refill(PrimersNPGridControl, Me.flatFileRepositoryService.Primers)

    End Sub

#End Region

#Region "Detonator"

    Private Sub _Detonators_Prepare_ContextMenu(sender As Object, e As CancelEventArgs) Handles DetonatorsContextMenuStrip.Opening
        Dim enableContextMenuItems As Boolean

        Dim list = DetonatorsNPGridControl.SelectedElements

        ' Export and Delete are disabled whenever no detonator is selected.
        enableContextMenuItems = list.Count > 0

        Me.DetonatorsExportToolStripMenuItem.Enabled = enableContextMenuItems

        Me.DetonatorsDeleteToolStripMenuItem.Enabled = enableContextMenuItems
    End Sub
    Private Sub DetonatorsAddToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DetonatorsAddToolStripMenuItem.Click
        Dim newDetonator As UUBase.Common.Core.Detonator = AddItem(Of UUBase.Common.Core.Detonator)(My.Resources.UI_Strings.str_detonator, flatFileRepositoryService.Detonators)

        ' The new detonator goes into the repository before the grid is refilled, so the following
        ' selection can find it.
        Me.flatFileRepositoryService.Detonators.Add(newDetonator)

        Common.EnumerableEx.Grid_Refill(DetonatorsNPGridControl, Me.flatFileRepositoryService.Detonators)

        DetonatorsNPGridControl.SelectElement(newDetonator)

        OpenItemForm(newDetonator)
    End Sub
    Private Sub DetonatorsExportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DetonatorsExportToolStripMenuItem.Click

        Dim list = DetonatorsNPGridControl.SelectedElements
        Dim filter = String.Format(My.Resources.UI_Strings.str_Detonator_Data_File, ProjectConstants.DetonatorFileExtension)

        For Each detonatorToExport As UUBase.Common.Core.Detonator In list
            Dim filePath = UserPrompts.SaveFileDialogPrompt(Me, My.Resources.UI_Strings.str_Export_Detonator_As, filter, detonatorToExport.Name)

            ' A cancelled dialog skips only this detonator, not the rest of the selection.
            If String.IsNullOrEmpty(filePath) Then Continue For

            Export(detonatorToExport, filePath)
        Next

    End Sub
    Private Sub DetonatorsDeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DetonatorsDeleteToolStripMenuItem.Click

        Dim list = DetonatorsNPGridControl.SelectedElements
        ' Each detonator's open form is closed before the detonator is removed, and there is no
        ' confirmation prompt.
        For Each detonatorToDelete As UUBase.Common.Core.Detonator In list
            CloseItemForm(detonatorToDelete)
            flatFileRepositoryService.Detonators.Remove(detonatorToDelete)
        Next
        Common.EnumerableEx.Grid_Refill(DetonatorsNPGridControl, Me.flatFileRepositoryService.Detonators)
        DetonatorsNPGridControl.Refresh()

    End Sub

    Private Sub _Detonators_Clone_Click(sender As Object, e As EventArgs) Handles DetonatorsCloneToolStripMenuItem.Click

        For Each selectedDetonator As UUBase.Common.Core.Detonator In DetonatorsNPGridControl.SelectedElements
            Dim repository = Me.flatFileRepositoryService.Detonators
            ' The clone ID is the current maximum UniqueID plus one, evaluated once per selected
            ' detonator.
            Dim newDetonator As UUBase.Common.Core.Detonator = CloneWithNewID(selectedDetonator, repository.Items.Max(Function(oa) oa.UniqueID) + 1)

            If newDetonator Is Nothing Then Continue For

            repository.Add(newDetonator)
        Next

        Common.EnumerableEx.Grid_Refill(DetonatorsNPGridControl, Me.flatFileRepositoryService.Detonators)

    End Sub

#End Region

#Region "Drill Rigs"

    Private Sub _Drill_Rigs_Prepare_ContextMenu(sender As Object, e As CancelEventArgs) Handles DrillRigsContextMenuStrip.Opening
        Dim enableContextMenuItems As Boolean

        Dim list = DrillRigsNPGridControl.SelectedElements

        ' Delete and Export on the drill-rig menu follow the selection, enabled only when at least
        ' one rig is selected.
        enableContextMenuItems = list.Count > 0

        Me.DrillRigsDeleteToolStripMenuItem.Enabled = enableContextMenuItems

        Me.DrillRigsExportToolStripMenuItem.Enabled = enableContextMenuItems
    End Sub

    Private Sub DrillRigsAddToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DrillRigsAddToolStripMenuItem.Click
        ' Adding a drill rig uses the same sequence as primers and detonators: create, store,
        ' refill, select, then open the item form.
        Dim newDrillRig As DrillRig = AddItem(Of DrillRig)(My.Resources.UI_Strings.str_Drill_Rig, flatFileRepositoryService.DrillRigs)

        Me.flatFileRepositoryService.DrillRigs.Add(newDrillRig)

        Common.EnumerableEx.Grid_Refill(DrillRigsNPGridControl, Me.flatFileRepositoryService.DrillRigs)

        DrillRigsNPGridControl.SelectElement(newDrillRig)

        OpenItemForm(newDrillRig)
    End Sub


#End Region


End Class
End Namespace
