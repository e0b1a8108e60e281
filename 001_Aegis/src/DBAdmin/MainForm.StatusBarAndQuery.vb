' This partial form class sets up the status bar and its metric/imperial toggle, handles the save
' and close commands, asks about unsaved changes when the form closes, and fills six grids from
' the compressed flat-file repository. m_CompressFRSRepo is the shared state. PreformQuery reads
' its collections into the grids, and the closing handler checks IsDirty and then either saves or
' reverts. UpdateItem compares an edited item with what the repository holds and asks the user
' before adding one that is missing. GenerateAppMainStatus must run before the units toggle is
' used, because ShowUnitsToApprpriateEnabledMode writes to rightNext.
Imports Aegis.Utilities
Imports Aegis.UIHelper
Imports Aegis.UI
Imports Aegis.DBAdmin.Model
Imports UUBase.Common.Core.Interfaces
Imports Aegis.Utilities.Funcs
Imports UU_Core.ChildForms
Imports Aegis.Utilities.Short_Forms
Imports calmeZo.Aegis.Base.Common
Imports Aegis.UIHelper.Forms

Namespace DBAdmin
Partial Public Class MainForm
    Inherits ChildFormSuperClass

    Private m_CompressFRSRepo As UUBase.Data.Core.Files.CompressedFlatFileRepositoryService
    ''' <summary>
    ''' Pairs a grid with the entity selected in it, so the tab double-click handler can select that
    ''' entity again once the dock tabs are restored.
    ''' </summary>
    Private m_lastselectitem As System.Tuple(Of Stroma.Grid.GridControl, UUBase.Common.Core.Interfaces.ICoreEntity)
    '====================================================================================================================================================================================
    Private Function UpdateItem(Of T As {ICoreEntity, UUBase.Common.Core.Interfaces.IUnique})(ByVal item As T, ByVal repo As UUBase.Data.Core.IRepository(Of T)) As T
        ' The lookup key is built from both UniqueID and ID, so the repository match depends on
        ' the pair.
        Dim identification As New UUBase.Data.Core.DisplayProviderIdentification(item.UniqueID, item.ID)

        UpdateItem = repo.GetItem(identification)

        If UpdateItem Is Nothing Then
            'i don't find it , may be it is new ,should add to db
            Dim info As String = String.Format(My.Resources.UI_Strings.str_The_current_item_doesn_exist_in_the, identification.ID)
            ' The prompt defaults to No (Button2). Only Yes adds the item and returns it. Any
            ' other answer leaves the result as Nothing, and callers must handle that.
            If System.Windows.Forms.MessageBox.Show(Me, info, My.Resources.UI_Strings.str_Aegis_New_Database_Item, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                UpdateItem = item
                repo.Add(UpdateItem)
            End If
        Else
            ' A stored item that differs is replaced by the passed item only in the return value.
            ' This branch makes no repository call.
            If Not UpdateItem.Equals(item) Then
                UpdateItem = item
            End If
        End If
    End Function
    '====================================================================================================================================================================================
    Private Sub DotNetBarManager1_DocumentTabDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The MDI client is renewed and the pending tab shown before reselecting, so the selection
        ' applies to the restored layout.
        DotNetBarManager1.RenewMdiClient()
        DotNetBarManager1.ShowUpPendingTab()
        If m_lastselectitem IsNot Nothing Then
            m_lastselectitem.Item1.SelectElement(m_lastselectitem.Item2)
        End If
    End Sub
    '====================================================================================================================================================================================

    Private Sub DBAdminFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A clean repository skips the prompt and goes straight to closing the tabs. The default
        ' button is Yes, so pressing Enter saves.
        If m_CompressFRSRepo.IsDirty Then

            Select Case MessageBox.Show(Me, My.Resources.UI_Strings.str_Save_all_changes_to_the_database, My.Resources.UI_Strings.str_DBAdmin_Database_Changes_Detected, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                Case System.Windows.Forms.DialogResult.Yes
                    SaveItem()

                Case System.Windows.Forms.DialogResult.No
                    ' Choosing No discards the pending edits through the repository rather than
                    ' keeping them for later.
                    m_CompressFRSRepo.RevertDirtyItems()

                Case System.Windows.Forms.DialogResult.Cancel
                    ' Cancelling stops the close and returns early, so the dock tabs stay open.
                    e.Cancel = True
                    Return

            End Select
        End If

        ' Reached after Yes or No, or when nothing was dirty.
        CloseAllDockTabs()
    End Sub
    '====================================================================================================================================================================================

    Private Property MainStatusLabel As ToolStripStatusLabel
    Private Property MainProgressBar As ToolStripProgressBar
    Private Property rightNext As ToolStripStatusLabel
    Private Property leftPrev As ToolStripStatusLabel
    Private _displayBaseUnits As Boolean
    Private alignmentLeft As StringAlignment
    Private alignmentRight As StringAlignment

    Private Sub GenerateAppMainStatus(ByVal statusstrip As StatusStrip)

        ' Items are added in this order: the units label, then the spring label, then the progress
        ' bar. Spring makes the middle label take the spare width, which pushes the progress bar
        ' to the right end.
        rightNext = New ToolStripStatusLabel(String.Empty)

        MainStatusStrip.Items.Add(rightNext)

        ' Clicking the units label flips the project between metric and imperial.
        AddHandler Me.rightNext.Click, AddressOf ShowConverter

        MainStatusLabel = New ToolStripStatusLabel(String.Empty)
        MainStatusLabel.Spring = True

        MainStatusStrip.Items.Add(MainStatusLabel)

        Me.MainProgressBar = New ToolStripProgressBar

        ' Starts hidden. Nothing shown here makes it visible.
        MainProgressBar.Visible = False

        MainStatusStrip.Items.Add(MainProgressBar)
    End Sub

    Public Property DisplayBaseUnits As Boolean
        Get
            Return Me._displayBaseUnits
        End Get

        Set(ByVal value As Boolean)
            ' The label is refreshed on every assignment, even when the value is unchanged.
            If Me._displayBaseUnits <> value Then

                Me._displayBaseUnits = value
            End If

            ShowUnitsToApprpriateEnabledMode()
        End Set
    End Property

    ''' <summary>
    ''' Switches the values shown between the project's metric and imperial units.
    ''' </summary>
    Private Sub ShowConverter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' For example, if Metric was True it becomes False, DisplayBaseUnits is set to False, and
        ' the label shows the imperial text.
        _global.ActiveProject.Metric = Not _global.ActiveProject.Metric
        DisplayBaseUnits = _global.ActiveProject.Metric
    End Sub

    Private Sub ShowUnitsToApprpriateEnabledMode()

        If _global.ActiveProject.Metric Then

            Me.rightNext.Text = My.Resources.UI_Strings.str_Metric2
        Else
            Me.rightNext.Text = My.Resources.UI_Strings.str_Imperial2
        End If

    End Sub

    Private Sub SaveButtonItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        SaveItem()
    End Sub

    Private Sub SaveMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SaveItem()
    End Sub

    Private Sub CloseButtonItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Close()
    End Sub

#Region "Query"
    Private Sub PreformQuery()

        ' Every grid is set up before any refill, so the data binds to configured grids.
        Me.SetupMinesGrid(Me.MinesNPGridControl)
        Me.SetupExplosivesGrid(Me.ExplosivesNPGridControl)
        Me.SetupRocksGrid(Me.RocksNPGridControl)
        Me.SetupPrimersGrid(Me.PrimersNPGridControl)
        Me.SetupDetonatorsGrid(Me.DetonatorsNPGridControl)
        Me.SetupDrillRigsGrid(Me.DrillRigsNPGridControl)

        ' Each grid gets the repository collection of the matching kind.
        Common.EnumerableEx.Grid_Refill(Me.MinesNPGridControl, Me.m_CompressFRSRepo.Mines)

        Common.EnumerableEx.Grid_Refill(Me.ExplosivesNPGridControl, Me.m_CompressFRSRepo.Explosives)

        Common.EnumerableEx.Grid_Refill(Me.RocksNPGridControl, Me.m_CompressFRSRepo.Rocks)

        Common.EnumerableEx.Grid_Refill(Me.PrimersNPGridControl, Me.m_CompressFRSRepo.Primers)
        Common.EnumerableEx.Grid_Refill(Me.DetonatorsNPGridControl, Me.m_CompressFRSRepo.Detonators)
        Common.EnumerableEx.Grid_Refill(Me.DrillRigsNPGridControl, Me.m_CompressFRSRepo.DrillRigs)

    End Sub
#End Region
    ''' <summary>
    ''' Add columns
    ''' </summary>
    ''' <param name="grid"></param>
    ''' <remarks></remarks>

    Private Sub AddGridColumns(ByVal grid As Stroma.Grid.GridControl)
        ' A Nothing grid is skipped without an error.
        If grid IsNot Nothing Then
            AddHandler grid.BeforeEdit, AddressOf OnGridBeforeEdit
            grid.AddBindingColumn(My.Resources.UI_Strings.str_ID1, My.Resources.UI_Strings.str_ID1, True, False, alignmentLeft, alignmentRight, True)
            grid.AddBindingColumn(My.Resources.UI_Strings.str_Name1, My.Resources.UI_Strings.str_Name1, True, True, alignmentLeft, alignmentRight, True)

            ' Sorting is set after both columns are added, so the column at index 1 exists when it
            ' is referenced.
            grid.ActualGridControl.PrimaryGrid.SetSort(grid.Columns(1))
        End If

    End Sub

End Class

End Namespace
