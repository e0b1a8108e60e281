Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports calmeZo.IONET
Imports UUBase.Data.Core.Files
Imports Aegis.UI.ViewModel
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Core
Imports Aegis.UI.Commands.Map
Imports CalteNor.ViewControls.ViewWindow
Imports CalteNor.ViewControls.ViewScene
Imports CalteNor.Service
Imports CalteNor
Imports DevComponents.Editors

Partial Public Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm


#Region " Private Variables "


    Private myScenarioActive As Scenario

    Private myIsosurfaceActiveButton As DevComponents.DotNetBar.ButtonItem


#End Region

#Region " Private Methods "

    Private Sub CloseActiveWindow()
        If _child IsNot Nothing Then
            _child.Close()
            ' Clearing the reference after Close makes a second call a no-op.
            _child = Nothing
        End If
    End Sub

    Private Sub ApplyAllowAnalyzer(allowAnalyzer As Boolean)
        Logger.Debug("", allowAnalyzer)
        Me.ProjectTreeControl.AllowAnalyzer = allowAnalyzer
        Logger.Debug("")
    End Sub

    Private Sub ApplyIsosurfaceActiveButtonVisiblePreference(isosurfaceActive As Boolean)
        Logger.Debug("Apply track cursor's visibility = {0}", isosurfaceActive)
        ' The button is created once, the first time this runs with True. Later calls only toggle
        ' Enabled. False before creation does nothing, and the button is never removed.
        If isosurfaceActive AndAlso myIsosurfaceActiveButton Is Nothing Then
            Logger.Debug("Dynamically create track cursor active button")
            myIsosurfaceActiveButton = New DevComponents.DotNetBar.ButtonItem("dynamicCreatedIsosurfaceActiveButton", My.Resources.UI_Strings.str_Use_advanced_isosurface_generation)
            AddHandler myIsosurfaceActiveButton.Click, AddressOf Me.ShowAdvancedIsoSurfaceTool
            Me.Blast_IsosurfaceActiveButton.SubItems.Add(myIsosurfaceActiveButton)
        ElseIf myIsosurfaceActiveButton IsNot Nothing Then
            Logger.Debug("Apply track cursor's visibility = {0} to current active button", isosurfaceActive)
            myIsosurfaceActiveButton.Enabled = isosurfaceActive
        End If

        Logger.Debug("track cursor is invisible")


    End Sub

    Private Sub ApplyBlockModelRibbonVisibility(visible As Boolean)
        Logger.Debug("", visible)
        Me.blockModelRibbonChunk.Visible = visible
        If visible Then
            Logger.Debug("")
        End If
        ' The field ribbon is hidden whatever value is passed.
        Me.BlockModelFieldRibbonChunk.Visible = False
        Logger.Debug("")
    End Sub

    Private Sub ApplyBlockModelEvaluationVisibility(visible As Boolean)
        Logger.Debug("", visible)
        ' When evaluation is unavailable, the chunk is hidden regardless of the requested
        ' visibility.
        If myu.License?.CurrentDesignerLicense IsNot Nothing AndAlso myu.License.CurrentDesignerLicense.BlockModelView Then
            If visible Then
                Logger.Debug("")
            End If
            Me.BlockModelEvaluationChunk.Visible = visible
            Logger.Debug("")
        Else
            Me.BlockModelEvaluationChunk.Visible = False
        End If
    End Sub

#End Region

#Region " Public Properties "

#Region " Global Settings storage "

    'Only one general object is necessary to persist settings such as window location and size, MRU data, etc.
    Private myGlobalSettings As GlobalSettings

    ''' <summary>
    ''' Add a getter and setter so changes in the principal data object can be managed
    ''' </summary>
    ''' <value>
    ''' Get and set the entire GlobalSettings of this form.
    ''' </value>
    ''' <returns>
    ''' The current set of GlobalSettings
    ''' </returns>
    ''' <remarks>
    '''     Internally updates the AnalyzerOptions with these global settings
    ''' </remarks>
    Public Property GlobalSettings() As GlobalSettings
        Get
            Return Me.myGlobalSettings
        End Get
        Set(ByVal value As GlobalSettings)
            Me.myGlobalSettings = value
            ' The AnalyzerOptions refresh runs on every assignment, even when the same object is
            ' assigned again.
            Me.AnalyzerOptions.UpdateGlobalSettings(Me.myGlobalSettings) ' Update the AnalyzerOptions's cached global settings,
        End Set
    End Property


    Private myFlatFileRepositoryService As CompressedFlatFileRepositoryService

    ''' <summary>
    ''' Represents a repository of all project data files understudy. 
    ''' </summary>
    ''' <returns>
    ''' The entire repository of all project data files understudy
    ''' </returns>
    Public Property FlatFileRepository() As CompressedFlatFileRepositoryService
        Get
            Return Me.myFlatFileRepositoryService
        End Get
        Set(ByVal value As CompressedFlatFileRepositoryService)
            Me.myFlatFileRepositoryService = value
        End Set
    End Property

#End Region

#Region " Style "

    ''' <summary>
    ''' Gets the overall application style.
    ''' </summary>
    ''' <value>
    ''' Places this style value into the DotNetBar theme engine
    ''' </value>
    ''' <returns>
    ''' Obtains the last DotNetBar theme enumeration from the themes engine
    ''' </returns>
    Public Property ApplicationStyle() As eStyle
        Get
            ' The value comes straight from StyleManager. A style changed elsewhere is returned
            ' here but raises no PropertyChanged.
            Return StyleManager.Style
        End Get
        Set(ByVal value As eStyle)
            ' PropertyChanged is raised only on a real change, so listeners are not re-notified
            ' for the same style.
            If value <> StyleManager.Style Then
                StyleManager.Style = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ApplicationStyle"))
            End If
        End Set
    End Property

#End Region

#Region " Dirty "

    Private myIsDirty As Boolean
    ''' <summary>
    ''' Gets or sets the 'dirty' state. True indicates a change is pending which is not yet saved; False means everything is saved.
    ''' <seealso cref="HasUnsavedChanges"/>
    ''' </summary>
    ''' <value>
    ''' Changes the "dirty' state. True marks the data as "dirty" which means it's different from what it was when read from
    ''' default - False
    ''' </value>
    ''' <returns>
    ''' Gets the "dirty" state which represents whether any of the data under study has changed.
    ''' </returns>
    ''' <remarks>
    ''' Sets / gets the IsDirty state - which is also set by the deeply buried databases that contain all the data under study.
    ''' </remarks>
    Public Property IsDirty() As Boolean
        Get
            Return Me.myIsDirty
        End Get
        Set(ByVal value As Boolean)
            ' PropertyChanged is raised only when the flag actually flips.
            If Not (Me.myIsDirty = value) Then
                Me.myIsDirty = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("IsDirty"))
            End If
        End Set
    End Property

#End Region

#Region " EditState "

    Private myEditState As RingEntity.EditStates
    ''' <summary>
    ''' Gets or sets whether a ring can be edited
    ''' </summary>
    ''' <value>
    ''' Sets whether the ring can be edited - SAVE & CLICK DONE, to enable it.
    ''' </value>
    ''' <returns>
    ''' Returns whether the ring can be edited - if YES, the user can edit it
    ''' </returns>
    Public Property EditState() As RingEntity.EditStates
        Get
            Return Me.myEditState
        End Get
        Set(ByVal value As RingEntity.EditStates)
            If Not (Me.myEditState = value) Then
                Me.myEditState = value
                ' The UI is updated before the event is raised, so listeners see controls that
                ' already match the new state.
                Me.StatusUpdateTick()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("EditState"))
            End If
        End Set
    End Property

#End Region

#Region " SelectedRing "

    Private mySelectedRing As RingEntity
    ''' <summary>
    ''' Gets or sets the currently selected ring, one component of the selected RingSet
    ''' </summary>
    ''' <value>
    ''' As soon as a ring is selected, set the selectedring to the ring entity passed in
    ''' </value>
    ''' <returns>
    ''' Returns the selectedring
    ''' </returns>
    Public Property SelectedRing() As RingEntity
        Get
            Return Me.mySelectedRing
        End Get
        Set(ByVal value As RingEntity)
            ' Comparison is by reference, so an equal but distinct RingEntity still counts as a
            ' change.
            If Not (Me.mySelectedRing Is value) Then
                Me.mySelectedRing = value

                Me.myHoleLayoutDockItem.Text = If(Me.mySelectedRing Is Nothing, My.Resources.UI_Strings.str_Hole_Layout_View, String.Format(My.Resources.UI_Strings.str_Hole_Layout_View1, Me.mySelectedRing.Id))

                ' A ring missing from the combo leaves the previous item selected.
                If Me.mySelectedRing IsNot Nothing Then
                    For Each ci As DevComponents.Editors.ComboItem In ringComboBox.Items
                        If ci.Tag Is Me.mySelectedRing Then
                            Me.ringComboBox.SelectedItem = ci
                        End If
                    Next
                Else
                    Me.ringComboBox.SelectedItem = Nothing
                End If


                ' Edit state and map are refreshed before the event, so listeners see the updated
                ' views.
                Me.StatusUpdateTick()
                Me.UpdateEnabledStatesRingButtons(Me.mySelectedRing)

                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedRing"))
            End If
        End Set
    End Property

#End Region

#Region " SelectedRingSet "

    Private mySelectedRingSet As RingSet
    ''' <summary>
    ''' Gets or sets whether the user has selected a RingSet
    ''' </summary>
    ''' <value>
    ''' Set the selected ringset to the user's choice
    ''' </value>
    ''' <returns>
    ''' Return's the selectedringset
    ''' </returns>
    Public Property SelectedRingSet() As RingSet
        Get
            Return Me.mySelectedRingSet
        End Get
        Set(ByVal value As RingSet)
            ' The field is assigned before any combo selection changes. If selecting an item
            ' re-enters this setter through ringSetComboBox_SelectedIndexChanged, the identity
            ' check ends that nested call.
            If Not (Me.mySelectedRingSet Is value) Then

                ' Handlers are removed from the outgoing set before the field is replaced. This
                ' keeps an unselected set's ring changes from rebuilding the ring combo.
                If Me.mySelectedRingSet IsNot Nothing Then
                    RemoveHandler Me.mySelectedRingSet.RingEntities.CollectionChanged, AddressOf Me.RingCollectionChanged
                    RemoveHandler Me.mySelectedRingSet.RingEntities.ElementPropertyChanged, AddressOf Me.RingEntitiesHandlePropertyChanged
                End If

                Me.mySelectedRingSet = value

                Me.myStopeLayoutTableDockItem.Text = If(Me.mySelectedRingSet Is Nothing, My.Resources.UI_Strings.str_Stope_Layout_Table, My.Resources.UI_Strings.str_Stope_Layout_Table1 & Me.mySelectedRingSet.ID)
                Me.myPlanViewDockItem.Text = If(Me.mySelectedRingSet Is Nothing, My.Resources.UI_Strings.str_Plan_View, My.Resources.UI_Strings.str_Plan_View1 & Me.mySelectedRingSet.ID)
                Me.myLongSectionDockItem.Text = If(Me.mySelectedRingSet Is Nothing, My.Resources.UI_Strings.str_Long_Section_View, My.Resources.UI_Strings.str_Long_Section_View1 & Me.mySelectedRingSet.ID)

                ' The loop does not stop at the first match, so the last item tagged with the set
                ' wins. If no item matches a non-null set, the previous selection stays.
                For Each ci As DevComponents.Editors.ComboItem In ringSetComboBox.Items
                    If ci.Tag Is Me.mySelectedRingSet Then
                        Me.ringSetComboBox.SelectedItem = ci
                    End If
                Next

                If Not (Me.mySelectedRingSet Is Nothing) Then
                    AddHandler Me.mySelectedRingSet.RingEntities.CollectionChanged, AddressOf Me.RingCollectionChanged
                    AddHandler Me.mySelectedRingSet.RingEntities.ElementPropertyChanged, AddressOf Me.RingEntitiesHandlePropertyChanged
                End If
                ' A null set clears the combo selection here, because no item's Tag matches
                ' Nothing.
                If Me.mySelectedRingSet Is Nothing Then Me.ringSetComboBox.SelectedItem = Nothing
                ' UpdateRibbons below calls UpdateForSelectedRingSet again, after the ring combo
                ' is rebuilt.
                Me.SetRingSetToolsButtonState(Me.mySelectedRingSet)

                UpdateRingCombo()
                UpdateRibbons()

                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedRingSet"))
            End If

        End Set
    End Property

    ''' <summary>
    ''' It uses the current fields, not arguments, so it reflects whatever set and ring are selected
    ''' at the time of the call.
    ''' </summary>
    Private Sub UpdateRibbons()
        Me._UpdateSlotPatternActivation()
        Me.SetRingSetToolsButtonState(Me.mySelectedRingSet)
        Me.UpdateEnabledStatesRingButtons(Me.mySelectedRing)
        UpdateLockRibbonButton(Me.mySelectedRingSet)
        UpdateSurveyButtons(Me.mySelectedRingSet)
    End Sub

    Private Sub RingEntitiesHandlePropertyChanged(ByVal sender As Object, ByVal e As ObservableCollectionWithElementPropertyChanged(Of RingEntity).ElementPropertyChangedEventArgs)
        Select Case e.PropertyName
            Case ""
                UpdateRingCombo()
            Case "", "", ""
                UpdateRibbons()
        End Select
    End Sub

    Private Sub RingCollectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        UpdateRingCombo()
    End Sub

    ''' <summary>
    ''' The list is rebuilt from scratch on every call. Only an item whose Tag is the current ring
    ''' gets reselected.
    ''' </summary>
    Private Sub UpdateRingCombo()
        Dim width As Single
        Me.ringComboBox.Items.Clear()
        Me.ringComboBox.Enabled = Me.mySelectedRingSet IsNot Nothing
        If Me.mySelectedRingSet Is Nothing Then Exit Sub

        Using g As Graphics = Me.CreateGraphics()
            For Each ring As RingEntity In Me.mySelectedRingSet.RingEntities
                Try
                    Dim item As New DevComponents.Editors.ComboItem(ring.Id)
                    item.Image = My.Resources.ring_16x16
                    ' The width is measured on the raw Id, not on the displayed text.
                    Dim size As SizeF = g.MeasureString(ring.Id, Me.ringComboBox.ComboBoxEx.Font)
                    width = size.Width + If(item.Image Is Nothing, 0, item.Image.Width)
                    ' The drop-down only ever grows. For example, 84.3 px of text plus a 16 px
                    ' icon plus 10 px padding is 110.3, which CInt rounds to 110.
                    If width + 10.0F > Me.ringComboBox.DropDownWidth Then
                        Me.ringComboBox.DropDownWidth = CInt(width + 10.0F)
                    End If
                    item.Tag = ring
                    Me.ringComboBox.Items.Add(item)
                    If ring Is Me.mySelectedRing Then
                        Me.ringComboBox.SelectedItem = item
                    End If
                Catch ex As ArgumentException
                End Try
            Next
        End Using
    End Sub

    Private Sub ringSetComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ringSetComboBox.SelectedIndexChanged
        ' This runs before the early exit, so the button is updated even when the selection is
        ' ignored.
        Me.SetToolbarButtonState(Me.Blast_AddNewBlastButton, Me.mySelectedRingSet IsNot Nothing, False)
        ' This throws if GlobalSettings or its ActiveProject is Nothing. Changes made while a
        ' different scenario is active, or with no ComboItem selected (such as after Items.Clear),
        ' are ignored.
        If Me.myGlobalSettings.ActiveProject.ActiveScenario IsNot Me._activeScenario OrElse Not (TypeOf Me.ringSetComboBox.SelectedItem Is DevComponents.Editors.ComboItem) Then Exit Sub
        Dim actualVal As DevComponents.Editors.ComboItem = DirectCast(ringSetComboBox.SelectedItem, DevComponents.Editors.ComboItem)


        Me.SelectedRingSet = DirectCast(actualVal.Tag, RingSet)
    End Sub

#End Region

#End Region

#Region " Block Model and Ribbon  "

    'Block Model
    Private component_slotPattern As UUBase.Common.Core.SlotPattern

    Public Property SlotPattern As UUBase.Common.Core.SlotPattern
        Get
            Return Me.component_slotPattern
        End Get
        Set(value As UUBase.Common.Core.SlotPattern)
            ' Reference comparison: only a different SlotPattern object refreshes the slot pattern
            ' buttons and raises PropertyChanged.
            If Not Me.component_slotPattern Is value Then
                Me.component_slotPattern = value

                _UpdateSlotPatternActivation()

                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SlotPattern"))
            End If
        End Set
    End Property

#End Region

#Region " Ring Sets "

    Private myRingSets As ObservableCollectionWithElementPropertyChanged(Of RingSet)

    Public Property RingSets As ObservableCollectionWithElementPropertyChanged(Of RingSet)
        Get
            Return Me.myRingSets
        End Get
        Set(value As ObservableCollectionWithElementPropertyChanged(Of RingSet))
            ' The new collection is hooked only after the old one is unhooked, so at most one
            ' collection drives the combo.
            If Me.myRingSets IsNot value Then
                If Me.myRingSets IsNot Nothing Then
                    RemoveHandler Me.myRingSets.CollectionChanged, AddressOf Me.UpdateRingSetCombo
                    RemoveHandler Me.myRingSets.ElementPropertyChanged, AddressOf Me.UpdateRingSetCombo
                End If
                Me.myRingSets = value
                If Me.myRingSets IsNot Nothing Then
                    AddHandler Me.myRingSets.CollectionChanged, AddressOf Me.UpdateRingSetCombo
                    AddHandler Me.myRingSets.ElementPropertyChanged, AddressOf Me.UpdateRingSetCombo
                End If
                UpdateRingSetCombo(Nothing, Nothing)
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(""))
            End If
        End Set
    End Property

    ''' <summary>
    ''' One handler serves both CollectionChanged and ElementPropertyChanged, and it is also called
    ''' directly with Nothing arguments. It never reads sender or e.
    ''' </summary>
    Private Sub UpdateRingSetCombo(ByVal sender As Object, ByVal e As EventArgs)
        Dim width As Single
        Me.ringSetComboBox.Items.Clear()
        If Me.myRingSets Is Nothing Then Exit Sub

        Using g As Graphics = Me.CreateGraphics()
            For Each rs As RingSet In Me.myRingSets
                Dim item As New DevComponents.Editors.ComboItem(rs.ID)
                item.Image = Me.ProjectTreeControl.RingSetContainerNode.getIcon(ProjectTree.NodeClass.AbstractProjectTreeNode.StatusTypes.OkStatus, True)
                Dim size As SizeF = g.MeasureString(rs.ID, Me.ringSetComboBox.ComboBoxEx.Font)
                ' The icon may be Nothing, so its width counts as 0. The padding and grow-only
                ' rule match UpdateRingCombo.
                width = size.Width + If(item?.Image Is Nothing, 0, item.Image.Width)
                If width + 10.0F > Me.ringSetComboBox.DropDownWidth Then
                    Me.ringSetComboBox.DropDownWidth = CInt(width + 10.0F)
                End If
                item.Tag = rs
                Me.ringSetComboBox.Items.Add(item)
                If rs Is Me.mySelectedRingSet Then
                    Me.ringSetComboBox.SelectedItem = item
                End If
            Next
            ' Ribbons refresh only after the list is rebuilt. This is skipped when RingSets is
            ' Nothing.
            UpdateRibbons()
        End Using
    End Sub

#End Region

End Class
