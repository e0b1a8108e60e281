' Keeps the main form's active scenario, active blast and their collections in step with the
' toolbar combo boxes, buttons and analyzer options. It also routes gallery clicks for slot
' patterns, legends and report templates to the matching action or editor. The property setters
' return early when the value is unchanged. That stops the round trip where selecting a combo item
' sets ActiveScenario, which then reselects the same item. The Blasts and Scenarios setters move
' their handlers from the old collection to the new one, so only the current collection triggers
' rebuilds. Button enabling goes through SetToolbarButtonState, which respects read-only mode and
' a deferred-state table kept while controls are disabled.
#Region " Imports "

Imports Svg
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.Editors
Imports DevComponents.DotNetBar.Layout
Imports UU
Imports UU.Windows.Forms.UtilityHelper
Imports UUBase
Imports UUBase.Common
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Drivers
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Math
Imports System.ComponentModel
Imports UU.Utilities
Imports System.Drawing.Drawing2D
Imports UU.CAD.Entities

#End Region
Partial Public Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm
    Implements IParentForm, INotifyPropertyChanged

#Region " Methods "

#Region " Event Handlers "


#Region " Change Active "

    Public Property ActiveScenario() As Scenario
        Get
            Return _activeScenario
        End Get
        Set(ByVal value As Scenario)
            ' The identity check ends the round trip: UpdateActiveSceneToolBars selects the
            ' scenario in both combo boxes, and their SelectedIndexChanged handlers assign it back
            ' here.
            If value Is _activeScenario Then Return
            _activeScenario = value
            AnalyzerOptions.UpdateCurrentScenario(_activeScenario)
            UpdateActiveSceneToolBars(_activeScenario)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ActiveScenario"))
        End Set
    End Property

    Public Property ActiveBlast() As Blast
        Get
            Return _activeBlast
        End Get
        Set(ByVal value As Blast)
            If _activeBlast Is value Then Return
            _activeBlast = value
            ' The assign-mesh button is enabled only while a blast is active. The blast combo box
            ' is rebuilt for the active scenario, not for the blast's own scenario.
            SetToolbarButtonState(assignMeshToBlastButton, _activeBlast IsNot Nothing, False)
            AnalyzerOptions.UpdateCurrentBlast(_activeBlast)
            BuildActiveBlastCombobox(_activeScenario)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ActiveBlast"))
        End Set
    End Property

    Public Property Blasts As ObservableCollectionWithElementPropertyChanged(Of Blast)
        Get
            Return _blasts
        End Get
        Set(value As ObservableCollectionWithElementPropertyChanged(Of Blast))
            If _blasts Is value Then Return
            ' Handlers are detached from the outgoing collection first; otherwise changes to a
            ' replaced collection would keep rebuilding the blast combo box.
            If _blasts IsNot Nothing Then
                RemoveHandler _blasts.CollectionChanged, AddressOf OnBlastCollectionChanged
                RemoveHandler _blasts.ElementPropertyChanged, AddressOf Blasts_ElementPropertyChanged
            End If
            _blasts = value
            If _blasts IsNot Nothing Then
                AddHandler _blasts.CollectionChanged, AddressOf OnBlastCollectionChanged
                AddHandler _blasts.ElementPropertyChanged, AddressOf Blasts_ElementPropertyChanged
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Blasts"))
        End Set
    End Property

    ''' <summary>
    ''' Any change reported by the Blasts collection rebuilds the active-blast combo box for the
    ''' current scenario.
    ''' </summary>
    Private Sub OnBlastCollectionChanged(sender As Object, e As EventArgs)
        BuildActiveBlastCombobox(_activeScenario)
    End Sub

    Private Sub Blasts_ElementPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        ' Only IsExportable changes rebuild the combo box; other blast property changes are
        ' ignored here.
        Select Case e.PropertyName
            Case NameOf(Blast.IsExportable)
                BuildActiveBlastCombobox(_activeScenario)
        End Select
    End Sub

    Public Property Scenarios() As ObservableCollectionWithElementPropertyChanged(Of Scenario)
        Get
            Return _scenarios
        End Get
        Set(value As ObservableCollectionWithElementPropertyChanged(Of Scenario))
            If _scenarios Is value Then Return
            If _scenarios IsNot Nothing Then
                ' The same handler serves both list changes and element property changes, so a
                ' change to any scenario refreshes the buttons and combo boxes as well.
                RemoveHandler _scenarios.CollectionChanged, AddressOf ActiveProject_ActiveScenario_CollectionChanged
                RemoveHandler _scenarios.ElementPropertyChanged, AddressOf ActiveProject_ActiveScenario_CollectionChanged
            End If
            _scenarios = value
            If _scenarios IsNot Nothing Then
                AddHandler _scenarios.CollectionChanged, AddressOf ActiveProject_ActiveScenario_CollectionChanged
                AddHandler _scenarios.ElementPropertyChanged, AddressOf ActiveProject_ActiveScenario_CollectionChanged
            End If
            ' Called directly so the buttons and combo boxes reflect the new collection at once;
            ' with Nothing it only disables the scenario buttons.
            ActiveProject_ActiveScenario_CollectionChanged(Nothing, Nothing)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Scenarios"))
        End Set
    End Property

    Private Sub ScenarioComboBoxItem_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles scenarioComboBox.SelectedIndexChanged
        ' Selections that are not ComboItems, such as Nothing after the items are cleared, are
        ' ignored before the scenario is read from the item's Tag.
        If TypeOf scenarioComboBox.SelectedItem IsNot ComboItem Then Return
        ActiveScenario = DirectCast(DirectCast(scenarioComboBox.SelectedItem, ComboItem).Tag, Scenario)
    End Sub

    Private Sub AnalyzerScenarioComboBoxItem_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_analyzer_active_scenario.SelectedIndexChanged
        If TypeOf cbo_analyzer_active_scenario.SelectedItem IsNot ComboItem Then Return
        ActiveScenario = DirectCast(DirectCast(cbo_analyzer_active_scenario.SelectedItem, ComboItem).Tag, Scenario)
    End Sub

    Private Sub ActiveProject_ActiveScenario_CollectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If _scenarios Is Nothing Then
            UpdateScenarioImportExportButtons(False)
            Return
        End If
        ' The buttons enable only with at least one scenario, an active scenario and a writable
        ' project. For example, two scenarios with no active one leaves them all disabled.
        UpdateScenarioImportExportButtons(_scenarios.Count >= 1 AndAlso _activeScenario IsNot Nothing AndAlso myu.ReadOnlyMode = False)
        PopulateScenarioComboBoxes()
        ' Clears SelectedRingSet when it is no longer among myRingSets, so the selection cannot
        ' point at a removed set.
        If mySelectedRingSet IsNot Nothing AndAlso Not myRingSets.Contains(mySelectedRingSet) Then SelectedRingSet = Nothing
        For Each scen As Scenario In myu.ActiveProject.Scenarios
            If scen.GetRingSetCount > 0 Then Exit Sub
        Next
    End Sub

    Private Sub UpdateActiveSceneToolBars(ByVal scen As Scenario)
        UpdateComboBoxScenarioSelectedItem(scen, scenarioComboBox)
        UpdateComboBoxScenarioSelectedItem(scen, cbo_analyzer_active_scenario)
    End Sub

    Private Sub UpdateComboBoxScenarioSelectedItem(ByVal scen As Scenario, ByVal comboBox As DevComponents.DotNetBar.ComboBoxItem)
        ' A Nothing scenario leaves the current selection untouched rather than clearing it.
        If scen Is Nothing OrElse comboBox Is Nothing Then Return
        ' The loop does not stop at a match, so if one scenario appears twice the last matching
        ' item ends up selected.
        For Each c As ComboItem In comboBox.Items
            If c.Tag Is scen Then
                comboBox.SelectedItem = c
            End If
        Next
    End Sub

    Private Sub PopulateScenarioComboBoxes()
        PopulateScenarioComboBox(Me.scenarioComboBox)
        PopulateScenarioComboBox(Me.cbo_analyzer_active_scenario)
    End Sub

    Private Sub PopulateScenarioComboBox(ByVal comboBox As DevComponents.DotNetBar.ComboBoxItem)
        comboBox.Items.Clear()

        ' One Graphics object, disposed by Using, measures every scenario ID in the combo box's
        ' font.
        Using gr As Graphics = Me.CreateGraphics
            ' Items come from myu.ActiveProject.Scenarios, not from _scenarios. Each item's Tag
            ' holds its Scenario for the selection handlers.
            For Each scen As Scenario In myu.ActiveProject.Scenarios
                Dim i As New ComboItem(scen.ID)
                Dim szf As SizeF = gr.MeasureString(scen.ID, comboBox.ComboBoxEx.Font)
                Dim w As Single = szf.Width
                ' The drop-down only ever widens. An ID measuring 93.4 against a width of 100
                ' gives 103.4 > 100, so the width becomes CInt(103.4) = 103; shorter IDs never
                ' shrink it.
                If w + 10 > comboBox.DropDownWidth Then comboBox.DropDownWidth = CInt(w + 10)
                i.Tag = scen
                comboBox.Items.Add(i)
                ' Reselecting the active scenario fires SelectedIndexChanged, which assigns the
                ' same scenario back and returns at the setter's identity check.
                If scen Is _activeScenario Then
                    comboBox.SelectedItem = i
                End If
            Next
        End Using
    End Sub

    Private Sub UpdateScenarioImportExportButtons(ByVal value As Boolean)
        ' Delete also needs more than one scenario and a writable project, so the last scenario
        ' cannot be deleted. With one scenario, value = True still leaves delete disabled.
        SetToolbarButtonState(deleteScenarioButton, If(_scenarios IsNot Nothing AndAlso _scenarios.Count > 1 AndAlso myu.ReadOnlyMode = False, value, False), False)
        SetToolbarButtonState(cloneScenarioButton, value, False)
        SetToolbarButtonState(ImportScenariosButton, value, False)
        SetToolbarButtonState(addScenarioReportButton, value, False)
    End Sub

    Private Sub SetToolbarButtonState(ByVal item As BaseItem, ByVal enabled As Boolean, Optional ByVal ignoreReadOnly As Boolean = False)
        ' In read-only mode nothing changes unless ignoreReadOnly is True; every call in this file
        ' passes False.
        If myu.ReadOnlyMode AndAlso Not ignoreReadOnly Then Return
        ' While controls are disabled, the wanted state is recorded in _disabled_bar_items, keyed
        ' by item, instead of being applied. A later call for the same item overwrites the earlier
        ' entry.
        If _controls_enabled Then
            item.Enabled = enabled
            Return
        End If
        _disabled_bar_items(item) = enabled
    End Sub

    Public Property BlockModelFillOpacity() As Double
        Get
            Return _blockModelFillOpacity
        End Get
        Set(ByVal value As Double)
            If _blockModelFillOpacity = value Then Return
            _blockModelFillOpacity = value
            ' When _blockModelOpacitySliderChanging is already set, the value is stored but the
            ' slider is left alone and no PropertyChanged is raised. Setting the flag around the
            ' assignment below keeps any setter reached during it from rewriting the slider.
            If _blockModelOpacitySliderChanging Then Return
            _blockModelOpacitySliderChanging = True
            blockModelOpacitySlider.Value = System.Math.Max(0, System.Math.Min(255, CInt(_blockModelFillOpacity * 127.5 + 1 - System.Math.Sqrt(1 - _blockModelLineOpacity) * 127.5)))
            _blockModelOpacitySliderChanging = False
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("BlockModelFillOpacity"))
        End Set
    End Property

    Public Property BlockModelLineOpacity() As Double
        Get
            Return _blockModelLineOpacity
        End Get
        Set(ByVal value As Double)
            If _blockModelLineOpacity = value Then Return
            _blockModelLineOpacity = value
            If _blockModelOpacitySliderChanging Then Return
            _blockModelOpacitySliderChanging = True
            ' This uses the same formula as BlockModelFillOpacity, so either setter leaves the
            ' slider matching both values.
            blockModelOpacitySlider.Value = System.Math.Max(0, System.Math.Min(255, CInt(_blockModelFillOpacity * 127.5 + 1 - System.Math.Sqrt(1 - _blockModelLineOpacity) * 127.5)))
            _blockModelOpacitySliderChanging = False
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("BlockModelLineOpacity"))
        End Set
    End Property
    ''' <summary>
    ''' Add slotpattern to selected ring
    ''' </summary>
    Private Sub OnSetActiveSlotPattern(ByVal sender As Object, ByVal e As GalleryBuilder2(Of UUBase.Common.Core.SlotPattern).GalleryEvent)
        ' The ring defaults to the selected ring of the active ring set; a RingEntity in e.Tag
        ' overrides it.
        Dim ring As RingEntity = myu.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing
        If e.Tag IsNot Nothing Then
            ring = DirectCast(e.Tag, RingEntity)
        End If
        ' With no ring the gallery pick is ignored; otherwise the action adds the chosen slot
        ' pattern to the ring.
        If ring Is Nothing OrElse myu Is Nothing Then Return
        myu.Actions.AddSlotToRing(Me, ring, e.Item)
    End Sub
    ''' <summary>
    ''' Edit slotpattern
    ''' </summary>
    Private Sub OnItemNewOrEditInvoked(ByVal sender As Object, ByVal e As GalleryBuilder2(Of UUBase.Common.Core.SlotPattern).GalleryEvent)
        ' Opens the slot pattern editor as a child form on the clicked gallery item.
        Me.ShowChildForm(New SlotPatternEditor3(myu, e.Item))
    End Sub

    Private Sub LegendGallery_PropertiesClicked(ByVal sender As Object, ByVal e As GalleryBuilder2(Of UUBase.Common.Core.Legend).GalleryEvent)
        Me.ShowChildForm(New LegendForm(myu, e.Item))
    End Sub
    Private Sub LegendGallery_ItemClicked(ByVal sender As Object, ByVal e As GalleryBuilder2(Of UUBase.Common.Core.Legend).GalleryEvent)
        ' The project receives the result of Clone, not the gallery item object itself.
        myu.ActiveProject.Legend = e.Item.Clone
    End Sub
    Private Sub On_ReportGallery_ItemSelected(ByVal sender As Object, ByVal e As GalleryBuilder2(Of Report).GalleryEvent)
        ' Each report type except project reports falls back to the active ring set, blast or
        ' scenario when e.Tag does not hold the right type. Project reports take the Project
        ' straight from e.Tag.
        If e.Item.Type = Report.ReportType.ProjectReport Then
            Dim prj As Project = DirectCast(e.Tag, Project)
            If Not prj.ComparisonsUpToDate Then

                ' Comparisons are updated in a modal progress dialog, so the report is built only
                ' after that dialog closes.
                Dim updater As New ComparisonUpdateProgress(myu, Nothing)
                updater.ShowDialog(Me)

            End If
            ' The template item is cloned before it is paired with the project, and the Report is
            ' disposed by Using once the editor call returns.
            Using rpt As New Report(e.Item.Clone, prj)
                OpenBinaryReportInEditor(BinaryReport.ApplyReportTemplate(rpt, prj), myu, Nothing, Nothing, Nothing, Me)
            End Using
        ElseIf e.Item.Type = Report.ReportType.RingSetReport Then

            Dim rs As RingSet = myu.ActiveProject.ActiveScenario.ActiveRingSet
            If e.Tag IsNot Nothing AndAlso TypeOf e.Tag Is RingSet Then
                rs = DirectCast(e.Tag, RingSet)
            End If
            ' A ring set report needs at least one ring; otherwise a warning is shown and no
            ' editor opens.
            If rs Is Nothing OrElse rs.RingEntities Is Nothing OrElse rs.RingEntities.Count = 0 Then
                MessageBox.Show(My.Resources.UI_Strings.str_Sorry_the_selected_template_cannot_be, My.Resources.UI_Strings.str_Cannot_Apply_Template, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If

            If rs IsNot Nothing Then
                Using rpt As New Report(e.Item.Clone, rs)
                    OpenBinaryReportInEditor(BinaryReport.ApplyReportTemplate(rpt, rs), myu, ActiveScenario, rs, Nothing, Me)
                End Using
            End If
        ElseIf e.Item.Type = Report.ReportType.BlastReport Then
            ' The blast comes from e.Tag when it is a Blast, otherwise from the active scenario's
            ' active blast.
            Dim b As Blast = myu.ActiveProject.ActiveScenario.ActiveBlast
            If e.Tag IsNot Nothing AndAlso TypeOf e.Tag Is Blast Then b = DirectCast(e.Tag, Blast)
            Using rpt As New Report(e.Item.Clone, b)
                OpenBinaryReportInEditor(BinaryReport.ApplyReportTemplate(rpt, b), myu, ActiveScenario, Nothing, b, Me)
            End Using
        ElseIf e.Item.Type = Report.ReportType.ScenarioReport Then
            Dim s As Scenario = myu.ActiveProject.ActiveScenario

            If e.Tag IsNot Nothing AndAlso TypeOf e.Tag Is Scenario Then
                s = DirectCast(e.Tag, Scenario)
            End If
            ' A scenario report needs at least one ring set, and its warning uses a different
            ' message string from the ring set case.
            If s Is Nothing OrElse s.RingSets Is Nothing OrElse s.RingSets.Count = 0 Then
                MessageBox.Show(My.Resources.UI_Strings.str_Sorry_the_selected_template_cannot_be1, My.Resources.UI_Strings.str_Cannot_Apply_Template, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                Using rpt As New Report(e.Item.Clone, s)
                    OpenBinaryReportInEditor(BinaryReport.ApplyReportTemplate(rpt, s), myu, s, Nothing, Nothing, Me)
                End Using
            End If
        End If
    End Sub

    Private Sub On_ReportNewOrEditInvoked(ByVal sender As Object, ByVal e As ReportGalleryBuilder2.ReportNewOrEditEventArgs)
        ' With no item chosen, a blank template of the requested type is created, with one blank page
        ' as the editor keeps at least one.
        Dim selectedReport As Report = e.Item
        If selectedReport Is Nothing Then
            selectedReport = Report.RecoverReportTemplate(New Report With {.Type = e.ReportType})
            selectedReport.Add(New ReportPage())
        End If
        ' A project that fails the null database product check stops here, showing the check's
        ' description, before any editor opens.
        Dim result As OperationResult = Debugging.ProjectHealthChecks.CheckForNullDatabaseProducts(myu.ActiveProject)
        If Not result.Pass Then
            TextBoxMessageForm.ShowMessage(Me, My.Resources.UI_Strings.str_Invalid_PrimingPoints_Text_Message, My.Resources.UI_Strings.str_Invalid_Objects_in_Project, result.Description)
            Return
        End If
        ' Without a tag, the editor opens on the current scenario, selected ring set and active
        ' blast.
        If e.Tag Is Nothing Then
            Dim editor As New ReportEditor(myu, ActiveScenario, mySelectedRingSet, ActiveBlast, selectedReport, Nothing)
            editor.ShowDialog(Me)
        Else
            ' Project reports run the same comparison update as the gallery path, then open with
            ' no scenario, ring set or blast.
            If selectedReport.Type = Report.ReportType.ProjectReport Then
                If Not myu.ActiveProject.ComparisonsUpToDate Then
                    Dim updater As New ComparisonUpdateProgress(myu, Nothing)
                    updater.ShowDialog(Me)
                End If
                Dim editor As New ReportEditor(myu, Nothing, Nothing, Nothing, selectedReport, Nothing)
                editor.ShowDialog(Me)
            Else
                Dim scen As Scenario = myu.ActiveProject.ActiveScenario
                Dim blst As Blast = Nothing

                ' A RingSet tag supplies its own scenario; failing that, a Blast tag supplies its
                ' scenario. Any other tag keeps the active scenario with no ring set or blast.
                Dim rs As RingSet = TryCast(e.Tag, RingSet)
                If rs IsNot Nothing Then

                    scen = rs.Scenario
                Else

                    blst = TryCast(e.Tag, Blast)
                    If blst IsNot Nothing Then scen = blst.Scenario
                End If
                Dim editor As New ReportEditor(myu, scen, rs, blst, selectedReport, Nothing)
                editor.ShowDialog(Me)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The debugger steps over this method.
    ''' </summary>
    ''' <summary>The power broadcast message Windows sends before the computer sleeps and after it wakes.</summary>
    Private Const WM_POWERBROADCAST As Integer = &H218

    <DebuggerNonUserCode()>
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' Every power broadcast, whether before sleep or after wake, refreshes the license. The
        ' message still goes to the base handler afterwards, so default processing is kept.
        If m.Msg = WM_POWERBROADCAST Then
            RefreshLicense()
        End If
        MyBase.WndProc(m)
    End Sub

#End Region

#End Region

#End Region

End Class
