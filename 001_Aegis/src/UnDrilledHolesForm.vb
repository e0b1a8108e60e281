' A dialog that shows the holes of a ring set in a grid, next to a layout view and a read-only
' project tree of the project's meshes. The constructor builds a working ring set through
' UnDrilledHolesHelper.CreateUndrilledRingset, copies the project meshes, passes them to the
' layout view and the tree, then binds the grid to entries built from that ring set. Selection is
' kept in step both ways: picking a grid row selects its ring and hole in the layout, and a layout
' selection change marks the matching grid row. Only OK hands the working set back through
' UpdateSourceUndrilledHoles; Cancel just closes.
Imports Aegis.Extensions
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Layout
Imports calmeZo.TopicIds
Imports calmeZo.Utilities.Geom
Imports ProjectTree.NodeClass
Imports CalteNor
Imports UUBase.Common.BindingList

Public Class UnDrilledHolesForm

    ''' <summary>
    ''' The ring set passed in; it is read only once, as the target of the write-back on OK.
    ''' </summary>
    Private OriginalRingSet As RingSet
    ''' <summary>
    ''' The layout, grid, selection handlers and write-back all work on this set.
    ''' </summary>
    Private NewRingSet As RingSet
    ''' <summary>
    ''' Each of the four mesh lists holds new AegisMesh objects built from project meshes of one
    ''' type, filled by GetMeshes.
    ''' </summary>
    Private sourceVoids As List(Of AegisMesh)
    Private sourceContacts As List(Of AegisMesh)
    Private sourceSlopes As List(Of AegisMesh)
    Private sourceNaturalGround As List(Of AegisMesh)
    ''' <summary>
    ''' Stays Nothing when the working ring set has no ring entities, because FillGrid then skips
    ''' binding.
    ''' </summary>
    Private bindingList As StromaBindingList(Of UnDrilledHolesHelper.BindingEntry)

    ''' <summary>
    ''' The undrilled holes of a ring set: edited on a copy holding them (NewRingSet), written back
    ''' to the ring set on OK.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, ringSet As RingSet)
        ' The steps run in a set order: GetMeshes must fill the lists before AssignMeshes and
        ' FillTreeControl read them, and NewRingSet must exist before AssignMeshes and FillGrid
        ' use it.
        MyBase.New(globalSettings)
        InitializeComponent()
        OriginalRingSet = ringSet
        NewRingSet = UnDrilledHolesHelper.CreateUndrilledRingset(ringSet)
        GetMeshes()
        AssignMeshes()
        FillTreeControl()
        FillGrid()
        ' Handlers are attached only after the view and grid are filled, so events raised while
        ' filling reach no handler here.
        AddHandler btnOK.Click, AddressOf btnOK_Click
        AddHandler btnCancel.Click, AddressOf btnCancel_Click
        AddHandler HoleLayoutControl1.PropertyChanged, AddressOf ViewControlPropertyChanged
        AddHandler StromaGrid1.GridControl.SelectionChanged, AddressOf GridSelectionChanged
        AddHandler StromaGrid1.CellValueChanged, AddressOf StromaGrid1_CellValueChanged
        ' The help button is wired to a handler that opens a fixed help topic; its CancelEventArgs
        ' signature fits this event.
        AddHandler HelpButtonClicked, AddressOf UnDrilledHolesGhostHoles_Closing
    End Sub

    Private Sub GetMeshes()
        sourceVoids = New List(Of AegisMesh)(From am In _global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Void) Select New AegisMesh(am))
        sourceContacts = New List(Of AegisMesh)(From am In _global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Contact) Select New AegisMesh(am))
        sourceSlopes = New List(Of AegisMesh)(From am In _global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.StopeOutline) Select New AegisMesh(am))

        ' Meshes of type Unspecified go here and later sit directly under the wireframe node, not
        ' in a folder of their own.
        sourceNaturalGround = New List(Of AegisMesh)(From am In _global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Unspecified) Select New AegisMesh(am))
    End Sub

    Private Sub AssignMeshes()
        ' A fresh collection is made each call, so meshes are never added twice to an older one.
        HoleLayoutControl1.CADMeshes = New UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of UU_CAD.CADMesh)

        ' The array order sets the order in CADMeshes: voids, slopes, contacts, then natural
        ' ground.
        Dim Weakmeshes() = {sourceVoids _
                                , sourceSlopes _
                                , sourceContacts _
                                , sourceNaturalGround _
                                }

        For Each meshList In Weakmeshes
            HoleLayoutControl1.CADMeshes.AddRange(meshList.ToArray)
        Next

        With HoleLayoutControl1
            .ShowSelectionButtons = False
            .ShowViewIn3DButton = False
            .ShowDisplayPlaneButton = False
            .ShowAddPlaneButton = False
            .ShowPivotRegionButton = False
            .ShowScaleButton = False
            .ShowSectionSlider = False
            .ShowOptionsButton = False

            .ControlSelfContained = True

            .ShowPlannedHoles = False
            .AllowEdit = False

            'get theme options
            .TopColor = _global.Theme.ViewportTopColor
            .BottomColor = _global.Theme.ViewportBottomColor
            .ViewportTextColor = _global.Theme.ViewportTextColor
            .ReferenceLineColor = _global.Theme.ReferenceLineColor

            .DisplayHiddenMeshes = _global.Theme.DisplayHiddenWireframesInSections
            .ShowSlotBackground = _global.Theme.ShowSlotBackground
            .SlotHoleOutOfPlaneStyle = _global.Theme.SlotHolesOutOfRingPlane

            .HoleColor = _global.Theme.HoleColor
            .HoleLineStyle = _global.Theme.HoleLineStyle
            .HoleScale = _global.Theme.HoleScale

            .CadEntities = New UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of UU_CAD.CADEntity)()
        End With
        ' The ring set is handed over last, after meshes and display options are in place.
        HoleLayoutControl1.RingSet = NewRingSet

    End Sub

    Private Sub FillTreeControl()
        'Assign the root node for the full project
        Dim projectRoot As New ProjectTree.NodeClass.ProjectTreeRoot(Me._global.ActiveProject.Header.Id)
        ProjectTreeControl.ProjectTree = projectRoot

        'We do not want the root node to be visible
        ProjectTreeControl.ShowProjectRoot = False
        ProjectTreeControl.AllowActions = False
        ProjectTreeControl.AllowMeshAssignment = False

        ProjectTreeControl.AllowRename = False
        ProjectTreeControl.ReadOnlyMode = _global Is Nothing OrElse _global.ReadOnlyMode

        ' Built expanded; the three typed folders are added to it, then each Unspecified mesh is
        ' added as a direct child.
        Dim meshesContainer As New WireframeCollectionNode(Me._global, True)
        meshesContainer.Expanded = True
        projectRoot.add(meshesContainer)

        Dim voidsContainer As New ProjectTree.NodeClass.MeshCollectionTreeNode(My.Resources.UI_Strings.str_Voids, ProjectTree.NodeClass.MeshCollectionTreeNode.MeshCollectionType.Void)
        For Each mesh In sourceVoids
            voidsContainer.add(New MeshNode(mesh, Nothing))
        Next
        meshesContainer.add(voidsContainer)

        Dim slopesContainer As New ProjectTree.NodeClass.MeshCollectionTreeNode(My.Resources.UI_Strings.str_Stope_Limits, ProjectTree.NodeClass.MeshCollectionTreeNode.MeshCollectionType.StopeBoundary)
        For Each mesh In sourceSlopes
            slopesContainer.add(New MeshNode(mesh, Nothing))
        Next
        meshesContainer.add(slopesContainer)

        Dim contactsContainer As New ProjectTree.NodeClass.MeshCollectionTreeNode(My.Resources.UI_Strings.str_Ore_Contacts_and_Stope_Shapes, ProjectTree.NodeClass.MeshCollectionTreeNode.MeshCollectionType.Contact)
        For Each mesh In sourceContacts
            contactsContainer.add(New MeshNode(mesh, Nothing))
        Next
        meshesContainer.add(contactsContainer)

        For Each mesh In sourceNaturalGround
            meshesContainer.add(New MeshNode(mesh, Nothing))
        Next

    End Sub

    Private Sub FillGrid()
        ' Count is used as a Boolean, so 0 gives False and any other count gives True; with an
        ' empty set no binding list is made and the grid stays empty.
        If NewRingSet IsNot Nothing AndAlso NewRingSet.RingEntities IsNot Nothing AndAlso NewRingSet.RingEntities.Count Then
            bindingList = UnDrilledHolesHelper.CreateBindingList(NewRingSet)
            ' Turned off so only the five columns defined below appear.
            StromaGrid1.PrimaryGrid.AutoGenerateColumns = False

            With StromaGrid1

                .PrimaryGrid.InitialSelection = DevComponents.DotNetBar.SuperGrid.RelativeSelection.None
                .PrimaryGrid.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Cell

                .PrimaryGrid.UseAlternateRowStyle = True
                .PrimaryGrid.MinRowHeight = 26
                .PrimaryGrid.DefaultRowHeight = 26

                .PrimaryGrid.DataSource = bindingList

                .PrimaryGrid.DefaultVisualStyles.CellStyles.Default.Alignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleLeft

                With .PrimaryGrid.Columns
                    ' Columns are created in one order but added with Ring first and Hole second,
                    ' which sets the display order.
                    Dim colGlobID = New DevComponents.DotNetBar.SuperGrid.GridColumn(My.Resources.UI_Strings.str_Hole) With {.DataPropertyName = "ID", .ReadOnly = True, .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill}
                    Dim colRingID = New DevComponents.DotNetBar.SuperGrid.GridColumn(My.Resources.UI_Strings.str_Ring) With {.DataPropertyName = "RingID", .ReadOnly = True, .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill}
                    ' The only column not marked ReadOnly, so BlastComment is the only field a
                    ' user can edit in the grid.
                    Dim colComment = New DevComponents.DotNetBar.SuperGrid.GridColumn(My.Resources.UI_Strings.str_Comments) With {.DataPropertyName = "BlastComment", .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.ColumnHeader}
                    Dim colCreateDate = New DevComponents.DotNetBar.SuperGrid.GridColumn(My.Resources.UI_Strings.str_Creation_Date) With {.DataPropertyName = "CreationDate", .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill, .ReadOnly = True}
                    Dim colSurveydate = New DevComponents.DotNetBar.SuperGrid.GridColumn(My.Resources.UI_Strings.str_Survey_Date) With {.DataPropertyName = "SurveyDate", .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill, .ReadOnly = True}
                    .Add(colRingID)
                    .Add(colGlobID)
                    .Add(colComment)
                    .Add(colCreateDate)
                    .Add(colSurveydate)

                    ' The column is found by its header text, and its minimum width is set to the
                    ' widest visible comment cell so comments are not cut off.
                    StromaGrid1.PrimaryGrid.Columns(My.Resources.UI_Strings.str_Comments).MinimumWidth = colComment.GetMaximumCellSize(DevComponents.DotNetBar.SuperGrid.RowScope.Visible, True).Width

                End With
            End With
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The only path that writes edits back; closing any other way drops them.
        UnDrilledHolesHelper.UpdateSourceUndrilledHoles(Me.NewRingSet, Me.OriginalRingSet) 'update source ringset

        Me.Close()
    End Sub

    Private Sub ViewControlPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        ' Detached so the cell selection made below does not call GridSelectionChanged and push
        ' the selection back into the layout; reattached at the end.
        RemoveHandler StromaGrid1.GridControl.SelectionChanged, AddressOf Me.GridSelectionChanged
        ' AndAlso binds tighter than OrElse, so a SelectedRing change runs the loop even with no
        ' selected hole, while a SelectedHole change needs a hole.
        If HoleLayoutControl1.SelectedHole IsNot Nothing AndAlso e.PropertyName = "SelectedHole" OrElse e.PropertyName = "SelectedRing" Then
            For Each mainRows In StromaGrid1.PrimaryGrid.FlatRows
                Dim mRow = TryCast(mainRows, DevComponents.DotNetBar.SuperGrid.GridRow)
                If mRow IsNot Nothing Then
                    Dim selection = DirectCast(mRow.DataItem, UnDrilledHolesHelper.BindingEntry).Hole.Equals(HoleLayoutControl1.SelectedHole)
                    ' And binds tighter than OrElse: a matching row is rewritten only when none of
                    ' its cells is selected yet, and every non-matching row is cleared. For
                    ' example, a matching row with one cell already selected is left unchanged.
                    If mRow.Cells.Where(Function(s) s.IsSelected).Count = 0 And selection OrElse Not selection Then
                        For Each gell In mRow.Cells
                            gell.IsSelected = selection
                        Next

                        ' The matching row also becomes the active row, so the grid shows it as
                        ' current.
                        If selection Then StromaGrid1.PrimaryGrid.SetActiveRow(mRow)
                    End If

                End If

            Next
        End If

        AddHandler StromaGrid1.GridControl.SelectionChanged, AddressOf Me.GridSelectionChanged

    End Sub

    Private Sub GridSelectionChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.SuperGrid.GridEventArgs)
        If e IsNot Nothing Then
            Dim gridControl = e.GridPanel
            If gridControl IsNot Nothing AndAlso gridControl.ActiveRow IsNot Nothing Then
                ' Both casts are DirectCast, so the active row must be a GridRow whose DataItem is
                ' a BindingEntry.
                Dim be = DirectCast(DirectCast(gridControl.ActiveRow, DevComponents.DotNetBar.SuperGrid.GridRow).DataItem, UnDrilledHolesHelper.BindingEntry)
                ' Finds the ring entity whose Ring is the same instance as the hole's ring;
                ' ElementAtOrDefault(0) returns Nothing when none matches.
                HoleLayoutControl1.SelectedRing = (From re In Me.NewRingSet.RingEntities Where re.Ring Is be.Hole.Ring).ElementAtOrDefault(0)
                ' The ring set, the ring entity and the layout are each told the selection, ring
                ' before hole.
                NewRingSet.SelectedRing = HoleLayoutControl1.SelectedRing
                HoleLayoutControl1.SelectedRing.SelectedHole = be.Hole
                HoleLayoutControl1.SelectedHole = be.Hole
                ' Redraws the layout so it shows the new ring and hole.
                HoleLayoutControl1.Refresh()
            End If
        End If

    End Sub

    Private Sub UnDrilledHolesGhostHoles_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_IMPORT_SURVEYED_HOLES__FILE___IREDES__WINDOW)
    End Sub

    Private Sub StromaGrid1_CellValueChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.SuperGrid.GridCellValueChangedEventArgs)
        ' Despite its name, this holds the edited cell, not the grid.
        Dim grid As DevComponents.DotNetBar.SuperGrid.GridCell = e.GridCell


        Dim col As DevComponents.DotNetBar.SuperGrid.GridColumn

        If grid IsNot Nothing Then

            col = grid.GridColumn

        End If

        ' Only comment edits resize; after each one the minimum width is recalculated from the
        ' widest visible comment, as in FillGrid.
        If col IsNot Nothing AndAlso col.DataPropertyName = "BlastComment" Then
            StromaGrid1.PrimaryGrid.Columns(My.Resources.UI_Strings.str_Comments).MinimumWidth = col.GetMaximumCellSize(DevComponents.DotNetBar.SuperGrid.RowScope.Visible, True).Width
        End If
    End Sub
End Class
