' Partial code of the main ribbon form that handles slots on rings, the project tree's context
' menus, the active ore, host rock and explosive, batch renaming of holes, and the enabled state
' of slot and ring toolbar buttons. Most handlers read the active project through myu and follow
' the chain ActiveProject → ActiveScenario → ActiveRingSet → SelectedRing. Slot deletion and hole
' renaming call Save() after changing the ring. The ore and host rock dialogs work on a rock taken
' from the project and assign a renamed result back to the project only when it differs. The
' Active* properties raise PropertyChanged only when the reference actually changes.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports Aegis.DBAdmin.Ore
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.UI
Imports calmeZo.Globalization.Measurement
Imports calmeZo.Utilities
Imports ProjectTree
Imports Serilog
Imports CalteNor.analytics.UIControls
Imports CalteNor.Gallery.GalleryBuilder
Imports UUBase.Analysis
Imports UUBase.Analysis.ChargeComponents
Imports UUBase.Common.Core
Imports UUBase.Common.Core.FileTypeAddIns
Imports UUBase.Common.Core.Readings
Imports UUBase.Common.Events
Imports UUBase.Common.Explosive
Imports UUBase.Common.Names
Imports UUBase.Common.Utilities
Imports UUBase.Common.Validation
Imports UUBase.Data.Core
Imports UU_CAD
Imports UU_CAD.UndoRedo
Imports UU_IO
Imports CalteNor

Partial Public Class Main
    Inherits Office2007RibbonForm
    Implements IParentForm
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Gallery builders that produce the context-menu submenus: reports for project nodes, slot
    ''' patterns for ring nodes without a slot, and legends for block model nodes.
    ''' </summary>
    Private myReportGallery As ReportGalleryBuilder2
    Private mySlotGallery As SlotGalleryBuilder2
    Private myLegendGallery As GalleryBuilder2(Of Legend)


    ''' <summary>
    ''' Serves both the toolbar button and the project tree's "remove slot" entry, and in both cases
    ''' it acts on the active ring set's selected ring.
    ''' </summary>
    Private Sub DeleteSlotButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles deleteSlotButton.Click
        Dim message As String

        ' Nothing happens unless a scenario, a ring set and a selected ring all exist, so a click
        ' with no selection is silently ignored.
        If myu.ActiveProject.ActiveScenario IsNot Nothing AndAlso myu.ActiveProject.ActiveScenario.ActiveRingSet IsNot Nothing AndAlso myu.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing IsNot Nothing Then
            ' A ring tied to a blast may not be edited, so the user only gets a warning and the
            ' slot is kept.
            If RingEntityAccessors.RingAssociatedWithBlast(myu.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing) Then
                MessageBox.Show(Me, My.Resources.UI_Strings.str_Ring_is_locked_due_to_being_associated2, My.Resources.UI_Strings.str_Ring_Locked, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                message = My.Resources.UI_Strings.str_Are_you_sure_you_want_to_remove_the_slot

                ' The default button is No, and the slot is deleted on any result other than No.
                If MessageBox.Show(Me, String.Format(message, _
                                                     CObj(myu.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing.Id)), My.Resources.UI_Strings.str_Aegis_Remove_Slot, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) <> DialogResult.No Then
                    ' Save() runs right after the deletion, so the removal is stored without a
                    ' separate save step.
                    myu.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing.DeleteSlot(True)
                    Save()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the selected ring's edit state in the status label: automatic states clear the icon
    ''' and manual edits show the tools icon.
    ''' </summary>
    Private Sub StatusUpdateTick()
        Dim state As RingEntity.EditStates

        If mySelectedRing Is Nothing Then

            ' Only the text is set here, so the label keeps whatever icon it showed last.
            editState2Label.Text = My.Resources.UI_Strings.str_Status_No_Ring_Selected
        Else
            state = mySelectedRing.EditState
            ' There is no Case Else, so an edit state not listed leaves the label's text and icon
            ' unchanged.
            Select Case state
                Case RingEntity.EditStates.Unedited
                    editState2Label.Text = My.Resources.UI_Strings.str_Status_Ring_Generated_Automatically
                    editState2Label.Image = Nothing
                Case RingEntity.EditStates.SlotPlacement
                    editState2Label.Text = My.Resources.UI_Strings.str_Status_Ring_Automatic_Slot_Manual
                    editState2Label.Image = My.Resources.tools_16x16
                Case RingEntity.EditStates.Holes
                    editState2Label.Text = My.Resources.UI_Strings.str_Status_Holes_Manually_Changed
                    editState2Label.Image = My.Resources.tools_16x16
                Case RingEntity.EditStates.Charges
                    editState2Label.Text = My.Resources.UI_Strings.str_Status_Charges_Manually_Changed
                    editState2Label.Image = My.Resources.tools_16x16
                Case RingEntity.EditStates.Primers
                    editState2Label.Text = My.Resources.UI_Strings.str_Status_Primers_Manually_Changed
                    editState2Label.Image = My.Resources.tools_16x16
                Case RingEntity.EditStates.SurveyedHolesImported
                    editState2Label.Text = My.Resources.UI_Strings.str_Status_Surveyed_Holes_Imported
                    editState2Label.Image = Nothing

            End Select
        End If

    End Sub

    ''' <summary>
    ''' Adds node-specific entries to the project tree's context menu just before it opens, and
    ''' expands project, ring set and blast nodes.
    ''' </summary>
    Private Sub ProjectTreeControlBeforeContextPopup(ByVal sender As Object, ByVal e As ProjectTreeBeforeContextPopupEventArgs) Handles ProjectTreeControl.BeforeContextPopup
        Dim parent As ButtonItem
        Dim reportMenuItem As ButtonItem
        Dim isOnLockedLevel As Boolean

        ' True only when myu exists and is not in read-only mode, and it drives both the enabled
        ' state and the menu icons below.
        isOnLockedLevel = Not myu Is Nothing AndAlso Not myu.ReadOnlyMode

        If TypeOf e.Node Is ProjectNode Then
            ' The report submenu is built for the clicked project node's own project, not for
            ' myu.ActiveProject.
            reportMenuItem = myReportGallery.BuildMenuItem(CType(e.Menu, ButtonItem).PopupFont, My.Resources.UI_Strings.str_Add_Report, My.Resources.report_open_add_16x16.GetMenuImage(isOnLockedLevel), CType(e.Node, ProjectNode).Project)
            reportMenuItem.Enabled = isOnLockedLevel
            e.Menu.SubItems.Add(reportMenuItem)
            e.Node.Expanded = True
        ElseIf TypeOf e.Node Is RingSetNode Then

            e.Node.Expanded = True

        ElseIf TypeOf e.Node Is RingNode Then

            Dim parentNode As RingNode
            Dim ring As RingEntity
            parentNode = CType(e.Node, RingNode)

            If parentNode IsNot Nothing AndAlso parentNode.RingEntity IsNot Nothing Then

                ring = parentNode.RingEntity
                If ring.Ring IsNot Nothing Then

                    Dim slotAdditionMenu As ButtonItem
                    Dim slotRemovalMenu As ButtonItem
                    Dim slotExplodeMenu As ButtonItem

                    ' A ring offers either "add slot" (no slot yet) or "remove slot" and possibly
                    ' "explode slot" (slot present), never both at once.
                    If ring.Ring.Slot Is Nothing Then

                        ' e.MenuBar is passed along with the menu font, so the slot gallery can
                        ' build its entries in the context of this menu bar.
                        slotAdditionMenu = Me.mySlotGallery.BuildMenuItemInContextMenu(CType(e.Menu, ButtonItem).PopupFont, _
                                                                             My.Resources.UI_Strings.str_Add_Slot, _
                                                                             My.Resources.slot_pattern_add_16x16.GetMenuImage(isOnLockedLevel), _
                                                                             ring, _
                                                                             e.MenuBar)

                        ' Disable the slot add if there are locked holes or if the ring is associated with a blast
                        slotAdditionMenu.Enabled = Not (ring.ContainsLockedHoles Or RingEntityAccessors.RingAssociatedWithBlast(ring)) AndAlso isOnLockedLevel

                        e.Menu.SubItems.Add(slotAdditionMenu)
                    Else

                        slotRemovalMenu = New ButtonItem(String.Empty, My.Resources.UI_Strings.str_Remove_Slot)
                        slotRemovalMenu.Image = My.Resources.slot_pattern_remove_16x16.GetMenuImage(isOnLockedLevel)
                        ' The removal reuses the toolbar handler, so the slot deleted is the one
                        ' on the selected ring of the active ring set.
                        AddHandler slotRemovalMenu.Click, AddressOf DeleteSlotButtonClick

                        ' This uses the same rule as adding: locked holes, a blast link, or
                        ' read-only mode disables the entry.
                        slotRemovalMenu.Enabled = Not (ring.ContainsLockedHoles Or RingEntityAccessors.RingAssociatedWithBlast(ring)) AndAlso isOnLockedLevel

                        e.Menu.SubItems.Add(slotRemovalMenu)

                        ' The explode entry appears only for rings that RingEntityAccessors
                        ' reports as explodable, and it is disabled in read-only mode.
                        If ring IsNot Nothing AndAlso RingEntityAccessors.isRingEntityExplodable(ring) Then

                            slotExplodeMenu = New ButtonItem(String.Empty, My.Resources.UI_Strings.str_Explode_Slot)
                            slotExplodeMenu.Image = BitmapExtensions.GetMenuImage(Nothing, isOnLockedLevel)
                            slotExplodeMenu.Enabled = isOnLockedLevel
                            AddHandler slotExplodeMenu.Click, AddressOf SlotExplodeMenu_Click

                            e.Menu.SubItems.Add(slotExplodeMenu)
                        End If
                    End If

                End If

            End If

        ElseIf TypeOf e.Node Is BlastNode Then

            Dim parentNode As BlastNode
            parentNode = CType(e.Node, BlastNode)

            If parentNode IsNot Nothing AndAlso parentNode.NodeObject IsNot Nothing Then
                e.Node.Expanded = True
            End If

        ElseIf TypeOf e.Node Is BlockModelNode Then
            ' The legend submenu is built with no target object (Nothing), unlike the report and
            ' slot galleries.
            parent = myLegendGallery.BuildMenuItem(CType(e.Menu, ButtonItem).PopupFont, My.Resources.UI_Strings.str_Legend, BitmapExtensions.GetMenuImage(Nothing, isOnLockedLevel), Nothing)
            parent.Enabled = isOnLockedLevel
            e.Menu.SubItems.Add(parent)

            Dim fieldParent As New ButtonItem(String.Empty, My.Resources.UI_Strings.str_Field)
            Dim field As ButtonItem
            ' Each value description of the block model becomes one entry in the "Field" submenu,
            ' and its position is used as the field index.
            Dim descriptions As String() = myu.ActiveProject.BlockModel.ValueDescriptions

            For index As Integer = 0 To descriptions.Count - 1
                ' Each entry gets its own handler object that holds its index, because a Click
                ' handler receives no index of its own.
                Dim fieldHandler As New FieldHandler(Me, index)

                field = New ButtonItem(String.Empty, descriptions(index))
                ' Only the entry whose index equals the current BlockModelField is checked. For
                ' example, with descriptions {"Cu","Au"} and BlockModelField = 1, "Au" is checked.
                field.Checked = myu.ActiveProject.BlockModelDisplayParameters.BlockModelField = index
                AddHandler field.Click, AddressOf fieldHandler.Field_Click
                fieldParent.SubItems.Add(field)
            Next
            e.Menu.SubItems.Add(fieldParent)
        End If
    End Sub

    ''' <summary>
    ''' Links one "Field" menu entry to its index in the block model's value descriptions and to the
    ''' form whose project it updates.
    ''' </summary>
    Private Class FieldHandler
        Friend Sub New(ByVal owner As Main, ByVal index As Integer)
            _Index = index
            _Owner = owner
        End Sub

        Private ReadOnly _Index As Integer
        Private ReadOnly _Owner As Main

        Friend Sub Field_Click(ByVal sender As Object, ByVal e As EventArgs)
            ' The block model shows the chosen field (the menu checks the entry by the same setting).
            _Owner.myu.ActiveProject.BlockModelDisplayParameters.BlockModelField = _Index
        End Sub
    End Class

    ''' <summary>
    ''' Copies the ore picked in the tree's combo box into the active project.
    ''' </summary>
    Private Sub _AegisProjectTreeControl_OreChanged(ByVal sender As Object, ByVal e As ComboBoxProviderManager2(Of Rock).ComboBoxProviderManagerEvent2)
        myu.ActiveProject.Ore = e.Item
    End Sub

    ''' <summary>
    ''' Copies the host rock picked in the tree's combo box into the active project.
    ''' </summary>
    Private Sub _AegisProjectTreeControl_HostRockChanged(ByVal sender As Object, ByVal e As ComboBoxProviderManager2(Of Rock).ComboBoxProviderManagerEvent2)

        myu.ActiveProject.HostRock = e.Item
    End Sub

    ''' <summary>
    ''' Setting the same reference again does nothing. A different rock updates the field, makes
    ''' sure the repository lists the project's ore, refreshes the ore combo box and raises
    ''' PropertyChanged.
    ''' </summary>
    Public Property ActiveOre() As Rock
        Get
            Return _ActiveOre
        End Get
        Set(ByVal value As Rock)
            If Not _ActiveOre Is value Then
                _ActiveOre = value
                ' The check and the refresh below read myu.ActiveProject.Ore rather than value. An
                ' ore that is not among the repository's stored rocks is added to
                ' NonPersistableItems so the combo box can still show it.
                If Not myu.ActiveRepository.Rocks.Items.Contains(myu.ActiveProject.Ore) Then
                    myu.ActiveRepository.Rocks.NonPersistableItems.Add(myu.ActiveProject.Ore)
                End If

                ' The combo provider may not exist yet, and in that case only the field and the
                ' notification are updated.
                If Not myOreComboProvider Is Nothing Then

                    myOreComboProvider.PopulateActiveComboBox(myu.ActiveProject.Ore)
                End If

                OnPropertyChanged("ActiveOre")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Works like ActiveOre, but uses the project's host rock and the host rock combo provider.
    ''' </summary>
    Public Property ActiveHostRock() As Rock
        Get
            Return _ActiveHostRock
        End Get
        Set(ByVal value As Rock)
            If Not _ActiveHostRock Is value Then
                _ActiveHostRock = value

                If Not myu.ActiveRepository.Rocks.Items.Contains(myu.ActiveProject.HostRock) Then
                    myu.ActiveRepository.Rocks.NonPersistableItems.Add(myu.ActiveProject.HostRock)
                End If

                If myHostRockComboProvider IsNot Nothing Then

                    myHostRockComboProvider.PopulateActiveComboBox(myu.ActiveProject.HostRock)
                End If

                OnPropertyChanged("ActiveHostRock")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only stores the explosive and raises PropertyChanged when the reference changes, with no
    ''' repository or combo box work.
    ''' </summary>
    Public Property ActiveExplosive() As UUBase.Common.Core.Explosive
        Get
            Return _ActiveExplosive
        End Get
        Set(ByVal value As UUBase.Common.Core.Explosive)
            If Not _ActiveExplosive Is value Then
                _ActiveExplosive = value

                OnPropertyChanged("ActiveExplosive")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns a name that no sibling uses. It starts from the base name and then tries the "copy"
    ''' resource format with the root name and counters 1 to 100.
    ''' </summary>
    Private Function DisambiguateName(ByVal baseName As String, ByVal sibblings As IEnumerable(Of DisplayProviderIdentification)) As String
        Dim copiedName As String

        ' With no siblings to compare against, the name is returned unchanged.
        If sibblings Is Nothing Then Return baseName

        ' The pattern matches a name ending in the localized "copy" text in parentheses, and the
        ' match ignores case.
        Dim pattern As String = "\(" + My.Resources.UI_Strings.str_copy + "\)$"
        Dim regex As Regex = New Regex(pattern, RegexOptions.IgnoreCase)


        Dim match As Match = regex.Match(baseName)
        Dim rootName As String = baseName
        ' Groups(1) exists only if the pattern contains a capturing group, and otherwise rootName
        ' stays equal to baseName.
        If match.Success AndAlso match.Groups.Count >= 2 Then
            rootName = match.Groups(1).Value.Trim
        End If

        copiedName = rootName

        ' Each pass tests the current candidate and stops at the first one no sibling uses.
        ' Example: if siblings hold "A" and the first formatted candidate for "A" with 1, that
        ' candidate fails and the one with 2 is returned. If all are taken, the candidate with 100
        ' is returned without being tested.
        For index = 1 To 100
            If sibblings.Where(Function(x As DisplayProviderIdentification) x.Name = copiedName).Count <= 0 Then Exit For
            copiedName = String.Format(My.Resources.UI_Strings.str_copy2, rootName, index)
        Next
        Return copiedName

    End Function

    ''' <summary>
    ''' Opens the ore dialog on a rock taken from the project's ore, or on a new rock with the
    ''' "empty ore" name. An accepted rock that differs from the current ore is renamed so it is
    ''' unique among the repository's rock IDs, then set on the project.
    ''' </summary>
    Private Sub buttonItemOre_Click(sender As Object, e As EventArgs) Handles btn_ore_database.Click, ActiveOreButton.Click
        Dim rock As Rock
        Dim readOnlyView As OreReadonlyView = Nothing

        If myu.ActiveProject.Ore IsNot Nothing Then
            rock = myu.ActiveProject.Ore.Clone
        Else
            rock = New Rock()
            rock.Name = My.Resources.UI_Strings.str_Empty_Ore
        End If

        ' The dialog is given the clone or the new rock, not the project's own ore object.
        readOnlyView = New Aegis.DBAdmin.Ore.OreReadonlyView(myu, rock)

        Try

            readOnlyView.StartPosition = FormStartPosition.CenterParent
            ' The project changes only when the dialog returns OK and Equals reports the returned
            ' rock as different, so accepting an unchanged rock does not rename it.
            If readOnlyView.ShowDialog(Me) = DialogResult.OK AndAlso Not readOnlyView.Rock.Equals(myu.ActiveProject.Ore) Then
                readOnlyView.Rock.Name = DisambiguateName(readOnlyView.Rock.Name, myu.ActiveRepository.Rocks.ItemIDs)
                myu.ActiveProject.Ore = readOnlyView.Rock
            End If

        Finally
            ' The dialog is disposed in Finally, so it is released even if showing it or assigning
            ' the rock throws.
            If Not readOnlyView Is Nothing Then readOnlyView.Dispose()
        End Try
    End Sub

    Private Sub OreFragmentationButton_Click(sender As Object, e As EventArgs) Handles OreFragmentationButton.Click

    End Sub

    Private Sub OreFragmentationCostButton_Click(sender As Object, e As EventArgs) Handles OreFragmentationCostButton.Click

    End Sub

    ''' <summary>
    ''' Host rock version of the ore handler: same clone-or-new start, same uniqueness renaming, and
    ''' the result is assigned to HostRock.
    ''' </summary>
    Private Sub buttonItemHostRock_Click(sender As Object, e As EventArgs) Handles btn_host_database.Click, ActiveHostRockButton.Click
        Dim rock As Rock
        Dim readOnlyView As OreReadonlyView = Nothing

        If myu.ActiveProject.HostRock IsNot Nothing Then
            rock = myu.ActiveProject.HostRock.Clone
        Else
            rock = New Rock()
            rock.Name = My.Resources.UI_Strings.str_Empty_Host_Rock
        End If
        readOnlyView = New Aegis.DBAdmin.Ore.OreReadonlyView(myu, rock)
        Try
            readOnlyView.StartPosition = FormStartPosition.CenterParent
            ' The rename and the assignment happen only on OK with a rock that Equals reports as
            ' different from the current host rock.
            If readOnlyView.ShowDialog(Me) = DialogResult.OK AndAlso Not readOnlyView.Rock.Equals(myu.ActiveProject.HostRock) Then

                readOnlyView.Rock.Name = DisambiguateName(readOnlyView.Rock.Name, myu.ActiveRepository.Rocks.ItemIDs)
                myu.ActiveProject.HostRock = readOnlyView.Rock

            End If

        Finally
            If Not readOnlyView Is Nothing Then
                readOnlyView.Dispose()
            End If
        End Try
    End Sub

    Private Sub HostRockFragmentationButton_Click(sender As Object, e As EventArgs) Handles HostRockFragmentationButton.Click

    End Sub

    Private Sub HostRockFragmentationCostButton_Click(sender As Object, e As EventArgs) Handles HostRockFragmentationCostButton.Click

    End Sub

    ''' <summary>
    ''' Lets the user edit the hole naming convention and apply it to the selected ring's holes,
    ''' then saves.
    ''' </summary>
    Private Sub OnBatchRename(ByVal sender As Object, ByVal e As EventArgs) Handles batchRenameHolesButton.Click

        Dim tempNamingConvention As SequentialNamingConvention
        Dim dialog As BatchRenameForm = Nothing
        Dim newRing As RingEntity = Nothing

        ' The dialog edits a clone of the project's convention, or a new sequential one when the
        ' project has none, so cancelling leaves the project untouched.
        If myu.ActiveProject.HoleNamingConvention Is Nothing Then
            tempNamingConvention = New SequentialNamingConvention()

        Else
            tempNamingConvention = myu.ActiveProject.HoleNamingConvention.Clone()
        End If

        ' The dialog is given the selected ring of the active ring set together with the naming
        ' convention.
        dialog = New BatchRenameForm(myu, tempNamingConvention, myu.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing)

        Try

            dialog.StartPosition = FormStartPosition.CenterParent
            If dialog.ShowDialog(Me) = DialogResult.OK Then
                ' The project and the ring each get their own clone of the accepted convention.
                myu.ActiveProject.HoleNamingConvention = dialog.NamingConvention.Clone
                newRing = myu.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing
                ' The ring's convention must be set before RenameHoles runs, and geometry
                ' listeners are notified after the names change and before Save().
                newRing.HoleNamingConvention = myu.ActiveProject.HoleNamingConvention.Clone
                myu.ActiveProject.ActiveScenario.ActiveRingSet.RenameHoles(newRing)
                newRing.notifyGeometryChange()
                Save()
            End If
        Finally
            ' The dialog is disposed even if the renaming or Save() throws.
            If Not dialog Is Nothing Then dialog.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Decides which of the three slot buttons are enabled. Locked holes on the current ring
    ''' disable all three. Otherwise a selected slot pattern enables all three, and without one only the slot
    ''' pattern button stays enabled.
    ''' </summary>
    Private Sub _UpdateSlotPatternActivation()
        If component_slotPattern IsNot Nothing Then
            If mySelectedRing IsNot Nothing AndAlso mySelectedRing.ContainsLockedHoles Then
                SetToolbarButtonState(deleteSlotButton, False, False)
                SetToolbarButtonState(slotParameters2Button, False, False)
                SetToolbarButtonState(slotPatternButton, False, False)

            Else
                SetToolbarButtonState(deleteSlotButton, True, False)
                SetToolbarButtonState(slotParameters2Button, True, False)
                SetToolbarButtonState(slotPatternButton, True, False)
            End If
        Else ' No type selected
            If mySelectedRing IsNot Nothing AndAlso mySelectedRing.ContainsLockedHoles Then
                SetToolbarButtonState(deleteSlotButton, False, False)
                SetToolbarButtonState(slotParameters2Button, False, False)
                SetToolbarButtonState(slotPatternButton, False, False)
            Else
                SetToolbarButtonState(deleteSlotButton, False, False)
                SetToolbarButtonState(slotParameters2Button, False, False)
                SetToolbarButtonState(slotPatternButton, True, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets all six ring and hole buttons to the same enabled state, depending on whether a project
    ''' is available.
    ''' </summary>
    Private Sub _UpdateProjectSpecificActivation(ByVal projectAvailable As Boolean)
        Dim ringCreationButtons As ButtonItem()

        ringCreationButtons = New ButtonItem() {deleteRingButton, batchRenameHolesButton, slotPatternButton, _
                                                chargeParameters2Button, primerParameters2Button, ImportSurveyedHolesButton}

        For Each ringCreationButton As ButtonItem In ringCreationButtons
            SetToolbarButtonState(ringCreationButton, projectAvailable, False)
        Next

    End Sub

    ''' <summary>The project tree's "explode slot": the slot of the selected ring becomes single holes.</summary>
    Private Sub SlotExplodeMenu_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The slot that is exploded is the one on the active ring set's selected ring, passed to
        ' myu.Actions.ExplodeSlot.
        myu.Actions.ExplodeSlot(myu.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing)
    End Sub

End Class
