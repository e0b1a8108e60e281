' Menu click handlers only record on report_editor which item type to insert next, through
' InsertionType and for two entries InsertionParameter; no item is created here. The Update
' methods run the other way: they read report_editor's current selection and set the toolbar to
' match, covering the pan button, automatic-scale check boxes, scale sliders and labels, and grid
' buttons. The pan button and CAD slider handlers then write control state back into the selected
' items. A slider value is a viewport ratio times 1000, and the update methods detach the slider
' handlers while setting Value so that showing a ratio writes nothing back.
Imports DevComponents.DotNetBar
Imports calmeZo.Utilities.Extension

Partial Public Class ReportEditor
    Inherits ChildFormSuperClass
    Implements System.ComponentModel.INotifyPropertyChanged


#Disable Warning IDE1006 ' Benennungsstile
    Private Sub mi_item_incl_ring_block_model_evaluation_click(sender As Object, e As EventArgs) Handles mi_ring_table.Click
#Enable Warning IDE1006 ' Benennungsstile
        ' The ring table is one of two entries that also write InsertionParameter. The other
        ' handlers leave it alone, so the editor keeps whatever value the last of these two set.
        report_editor.InsertionType = GetType(RingTableItem)
        report_editor.InsertionParameter = 0
    End Sub

#Disable Warning IDE1006 ' Benennungsstile
    Private Sub mi_item_incl_ring_contour_lines_click(sender As Object, e As EventArgs) Handles mi_ring_view.Click
#Enable Warning IDE1006 ' Benennungsstile
        report_editor.InsertionType = GetType(RingViewItem)
    End Sub

#Disable Warning IDE1006 ' Benennungsstile
    ''' <summary>
    ''' Sets RingPropertiesItem, the same type that mi_item_ring_properties_click sets for
    ''' mi_ring_properties.
    ''' </summary>
    Private Sub mi_item_blast_long_legend_click(sender As Object, e As EventArgs)
#Enable Warning IDE1006 ' Benennungsstile
        report_editor.InsertionType = GetType(RingPropertiesItem)
    End Sub

#Disable Warning IDE1006 ' Benennungsstile
    Private Sub mi_item_ring_properties_click(sender As Object, e As EventArgs) Handles mi_ring_properties.Click
#Enable Warning IDE1006 ' Benennungsstile
        report_editor.InsertionType = GetType(RingPropertiesItem)
    End Sub

#Disable Warning IDE1006 ' Benennungsstile
    Private Sub mi_item_ring_block_model_evaluation2_click(sender As Object, e As EventArgs) Handles mi_ring_block_model_evaluation_results.Click
#Enable Warning IDE1006 ' Benennungsstile
        report_editor.InsertionType = GetType(BlockModelEvaluationResultsTableItem)
    End Sub

#Disable Warning IDE1006 ' Benennungsstile
    Private Sub mi_item_stope_long_section_click(sender As Object, e As EventArgs) Handles mi_ringset_long_section_view.Click
#Enable Warning IDE1006 ' Benennungsstile
        report_editor.InsertionType = GetType(LongSectionView)
    End Sub

#Disable Warning IDE1006 ' Benennungsstile
    Private Sub mi_item_stopePlanView_click(sender As Object, e As EventArgs) Handles mi_ringset_planview.Click
#Enable Warning IDE1006 ' Benennungsstile
        report_editor.InsertionType = GetType(PlanViewItem)
    End Sub

#Disable Warning IDE1006 ' Benennungsstile
    Private Sub mi_blastPlanView_click(sender As Object, e As EventArgs) Handles mi_blastPlanView.Click
#Enable Warning IDE1006 ' Benennungsstile
        report_editor.InsertionType = GetType(BlastPlanViewItem)
    End Sub

#Disable Warning IDE1006 ' Benennungsstile
    Private Sub mi_item_arrow_click(sender As Object, e As EventArgs) Handles mi_item_arrow.Click
#Enable Warning IDE1006 ' Benennungsstile
        report_editor.InsertionType = GetType(ArrowItem)
    End Sub

#Disable Warning IDE1006 ' Benennungsstile
    ''' <summary>
    ''' Records the general ItemWithDocumentParameter type rather than a specific table or view
    ''' type.
    ''' </summary>
    Private Sub mi_item_scenario_spot_report_click(sender As Object, e As EventArgs)
#Enable Warning IDE1006 ' Benennungsstile
        report_editor.InsertionType = GetType(ItemWithDocumentParameter)
    End Sub

#Disable Warning IDE1006 ' Benennungsstile
    Private Sub mi_item_imageItem_click(sender As Object, e As EventArgs)
#Enable Warning IDE1006 ' Benennungsstile
        report_editor.InsertionType = GetType(ImageReportItem)
    End Sub

#Disable Warning IDE1006 ' Benennungsstile
    Private Sub mi_blast_properties_click(sender As Object, e As EventArgs) Handles mi_blast_properties.Click
#Enable Warning IDE1006 ' Benennungsstile
        report_editor.InsertionType = GetType(BlastPropertiesItem)
    End Sub

#Disable Warning IDE1006 ' Benennungsstile
    Private Sub mi_item_blast_long_table_click(sender As Object, e As EventArgs) Handles mi_scenario_blast_summary.Click
#Enable Warning IDE1006 ' Benennungsstile
        report_editor.InsertionType = GetType(BlastSummaryTableItem)
    End Sub

#Disable Warning IDE1006 ' Benennungsstile
    Private Sub mi_item_blast_note_click(sender As Object, e As EventArgs) Handles mi_item_rectangle.Click
#Enable Warning IDE1006 ' Benennungsstile
        report_editor.InsertionType = GetType(RectangleItem)
    End Sub

#Disable Warning IDE1006 ' Benennungsstile
    ''' <summary>
    ''' Sets ProjectTableItem, the same type that mi_project_table_click sets.
    ''' </summary>
    Private Sub mi_item_scenario_project_table_click(sender As Object, e As EventArgs)
#Enable Warning IDE1006 ' Benennungsstile
        report_editor.InsertionType = GetType(ProjectTableItem)
    End Sub

#Disable Warning IDE1006 ' Benennungsstile
    Private Sub mi_slot_table_click(sender As Object, e As EventArgs) Handles mi_slot_table.Click
#Enable Warning IDE1006 ' Benennungsstile
        report_editor.InsertionType = GetType(SlotTableItem)
    End Sub

#Disable Warning IDE1006 ' Benennungsstile
    Private Sub mi_scenario_properties_click(sender As Object, e As EventArgs) Handles mi_scenario_properties.Click
#Enable Warning IDE1006 ' Benennungsstile
        report_editor.InsertionType = GetType(ScenarioPropertiesItem)
    End Sub

#Disable Warning IDE1006 ' Benennungsstile
    Private Sub mi_project_table_click(sender As Object, e As EventArgs) Handles mi_project_table.Click
#Enable Warning IDE1006 ' Benennungsstile
        report_editor.InsertionType = GetType(ProjectTableItem)
    End Sub

#Disable Warning IDE1006 ' Benennungsstile
    Private Sub mi_scenario_ringset_summary_click(sender As Object, e As EventArgs) Handles mi_scenario_ringset_summary.Click
#Enable Warning IDE1006 ' Benennungsstile
        report_editor.InsertionType = GetType(RingSetSummaryTableItem)
    End Sub

#Disable Warning IDE1006 ' Benennungsstile
    ''' <summary>
    ''' MenuItem1 is wired here; the handler records the dispersant schedule table view type like
    ''' the others.
    ''' </summary>
    Private Sub pmo_MenuItem1_Click(sender As Object, e As EventArgs) Handles MenuItem1.Click
#Enable Warning IDE1006 ' Benennungsstile
        report_editor.InsertionType = GetType(DispersantScheduleTableViewItem)
    End Sub

#Disable Warning IDE1006 ' Benennungsstile
    Private Sub mi_ring_diameter_click(sender As Object, e As EventArgs) Handles mi_ring_diameter.Click
#Enable Warning IDE1006 ' Benennungsstile
        report_editor.InsertionType = GetType(DiameterTableItem)
    End Sub

#Disable Warning IDE1006 ' Benennungsstile
    Private Sub mi_ring_explosive_Click(sender As Object, e As EventArgs) Handles mi_ring_explosive.Click
#Enable Warning IDE1006 ' Benennungsstile
        ' Besides the type, this entry sets InsertionParameter to 5, which stays on the editor
        ' until the ring table handler sets it to 0.
        report_editor.InsertionParameter = 5
        report_editor.InsertionType = GetType(ExplosiveTable2)
    End Sub

    ''' <summary>
    ''' Enables the pan button only when exactly one item is selected, that item is a CadViewItem,
    ''' and the view does not centre itself. Whenever the button is disabled it is also unchecked,
    ''' so it never shows a stale pan state. Example: selecting two views, or a RingViewItem whose
    ''' IsViewCenteredOnRing is True, leaves the button grey and unchecked.
    ''' </summary>
    Private Sub UpdateCadView_pan()
        Dim ringview As CadViewItem

        ' OrElse short-circuits, so First is reached only when report_editor exists and the count
        ' is exactly 1.
        If Me.report_editor Is Nothing OrElse Me.report_editor.SelectedItemsCollection.Count <> 1 OrElse Not TypeOf (Me.report_editor.SelectedItemsCollection.First) Is CadViewItem Then
            Me.btn_cad_view_pan.Checked = False
            Me.btn_cad_view_pan.Enabled = False

            Exit Sub
        End If

        ringview = TryCast(Me.report_editor.SelectedItemsCollection.First, CadViewItem)

        ' A ring view (exactly) or any stope view decides by its own centring.
        If ringview.GetType = GetType(RingViewItem) Then

            ' This branch is reached only for an exact RingViewItem, because of the GetType
            ' comparison above; a subclass falls to the ElseIf test instead.
            If DirectCast(ringview, RingViewItem).IsViewCenteredOnRing Then
                Me.btn_cad_view_pan.Checked = False
                Me.btn_cad_view_pan.Enabled = False

                Exit Sub
            End If

        ElseIf TypeOf ringview Is AbstractStopeViewItem Then

            ' While the stope view centers automatically, panning is unavailable.
            If DirectCast(ringview, AbstractStopeViewItem).AutomaticCenter Then
                Me.btn_cad_view_pan.Checked = False
                Me.btn_cad_view_pan.Enabled = False

                Exit Sub
            End If
        End If

        ' Any other CadViewItem type reaches this line without a centring test. The checked state
        ' mirrors the view's own EnablePanning.
        Me.btn_cad_view_pan.Checked = DirectCast(Me.report_editor.SelectedItemsCollection.First, CadViewItem).EnablePanning
        Me.btn_cad_view_pan.Enabled = True
    End Sub

    ''' <summary>
    ''' Ticks the automatic check box when the first selected CadViewItem has Scale 0. Each early
    ''' exit leaves the box as it was. Where is lazy, so Count and the index each re-run the filter
    ''' over the selection.
    ''' </summary>
    Private Sub UpdateCadView_zoom()
        Dim myDRV As IEnumerable(Of IReportItem)

        If Me.report_editor Is Nothing Then
            Exit Sub
        End If

        If Me.report_editor.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        myDRV = Me.report_editor.SelectedItemsCollection.Where(Function(x As IReportItem) TypeOf x Is CadViewItem)

        If myDRV.Count = 0 Then
            Exit Sub
        End If

        Me.chb_cad_view_automatic.Checked = CType(myDRV(0), CadViewItem).Scale = 0
    End Sub

    ''' <summary>
    ''' Works the same as UpdateCadView_zoom, but for SlotViewItem and chb_slot_view_automatic.
    ''' </summary>
    Private Sub UpdateSlotView()
        Dim myDRV As IEnumerable(Of IReportItem)

        If Me.report_editor Is Nothing Then
            Exit Sub
        End If

        If Me.report_editor.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        myDRV = Me.report_editor.SelectedItemsCollection.Where(Function(x As IReportItem) TypeOf x Is SlotViewItem)

        If myDRV.Count = 0 Then
            Exit Sub
        End If

        Me.chb_slot_view_automatic.Checked = CType(myDRV(0), SlotViewItem).Scale = 0
    End Sub

    ''' <summary>
    ''' Shows the scale of the selected CAD views on the slider and label. The reference view is the
    ''' first one with a fixed scale (Scale &gt; 0), or else the first CAD view. Example: a
    ''' reference ratio of 2.5 puts the slider at 2500 and raises Maximum to 2500 if it was lower.
    ''' The label gives the rounded ratio only when every selected CAD view shares that exact ratio.
    ''' </summary>
    Private Sub UpdateCadView_scale()
        Dim myDRV As IEnumerable(Of IReportItem)
        Dim myScaledDRV As IEnumerable(Of IReportItem)
        Dim mySameRatioDRV As IEnumerable(Of IReportItem)
        Dim mySelectedView As CadViewItem
        Dim myRatio As Single

        If Me.report_editor Is Nothing OrElse Me.report_editor.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        myDRV = Me.report_editor.SelectedItemsCollection.Where(Function(x As IReportItem) TypeOf x Is CadViewItem)

        If myDRV.Count = 0 Then
            Exit Sub
        End If

        myScaledDRV = myDRV.Where(Function(x As IReportItem) CType(x, CadViewItem).Scale > 0)

        mySelectedView = CType(If(myScaledDRV.Count > 0, myScaledDRV(0), myDRV(0)), CadViewItem)

        If mySelectedView.Viewport Is Nothing Then
            Exit Sub
        End If

        myRatio = mySelectedView.Viewport.Ratio

        If myDRV.Count > 0 Then
            ' Views without a Viewport fall out of this set. Single values are compared for exact
            ' equality, so 2.5 and 2.5000001 count as different, and either case switches the
            ' label to str_Drawing_Scale2.
            mySameRatioDRV = myDRV.Where(Function(x As IReportItem) CType(x, CadViewItem).Viewport IsNot Nothing AndAlso CType(x, CadViewItem).Viewport.Ratio = myRatio)
        Else
            mySameRatioDRV = New List(Of IReportItem)
        End If

        ' CInt on a value beyond Integer range throws OverflowException. Exiting here leaves the
        ' slider and label as they were.
        If myRatio * 1000 > Integer.MaxValue Then
            Exit Sub
        End If

        ' The range is widened before Value is set, so the new value lies within Minimum and
        ' Maximum. CInt rounds half to even, so the slider keeps the ratio only to the nearest
        ' thousandth.
        If myRatio * 1000 > Me.slider_cad_view.Maximum Then
            Me.slider_cad_view.Maximum = CInt(myRatio * 1000)
        End If

        If myRatio * 1000 < Me.slider_cad_view.Minimum Then
            Me.slider_cad_view.Minimum = CInt(myRatio * 1000)
        End If

        ' The slider only shows the ratio here: its change handler, which writes the value to every
        ' selected fixed-scale view, is off meanwhile, so views of other ratios keep their scale.
        RemoveHandler Me.slider_cad_view.ValueChanged, AddressOf slider_cad_view_ValueChanged
        Me.slider_cad_view.Value = CInt(myRatio * 1000)
        AddHandler Me.slider_cad_view.ValueChanged, AddressOf slider_cad_view_ValueChanged

        Me.lbl_cad_view_scale.Text = If(mySameRatioDRV.Count = myDRV.Count,
            String.Format(My.Resources.UI_Strings.str_Drawing_Scale, New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.Round, 1.0).RoundToString(myRatio)),
            My.Resources.UI_Strings.str_Drawing_Scale2)

        ' The slider is hidden when every selected CAD view has Scale 0, since the slider handler
        ' changes only views with a fixed scale.
        Me.slider_cad_view.Visible = myScaledDRV.Count > 0
    End Sub

    ''' <summary>
    ''' There is no Nothing guard on report_editor here, so it expects the editor to exist. The grid
    ''' button's checked state follows whether any SlotViewItem is selected. Grid settings are
    ''' offered only when exactly one slot view is selected.
    ''' </summary>
    Private Sub UpdateLayoutGrid()
        Me.btn_slot_grid.Checked = Me.report_editor.SelectedItemsCollection.Where(Function(x As IReportItem) TypeOf x Is SlotViewItem).Count > 0
        Me.mi_slot_grid_settings.Enabled = Me.report_editor.SelectedItemsCollection.Where(Function(x As IReportItem) (TypeOf x Is SlotViewItem)).Count = 1
    End Sub

    ''' <summary>
    ''' Checks the ring grid button when at least one selected plan, blast plan or ring view has
    ''' ShowGridLines set. TypeOf also matches subclasses. Example: plan view grid off and ring view
    ''' grid on still gives True.
    ''' </summary>
    Private Sub UpdateRingLayoutGrid()
        Me.btn_ring_view_grid.Checked = Me.report_editor.SelectedItemsCollection.Where(
            Function(s As IReportItem)
                Return (TypeOf s Is PlanViewItem AndAlso CType(s, PlanViewItem).DisplaySettings.GridSettings.ShowGridLines) _
                    OrElse (TypeOf s Is BlastPlanViewItem AndAlso CType(s, BlastPlanViewItem).DisplaySettings.GridSettings.ShowGridLines) _
                    OrElse (TypeOf s Is RingViewItem AndAlso CType(s, RingViewItem).DisplaySettings.GridSettings.ShowGridLines)
            End Function).Count > 0
    End Sub

    ''' <summary>
    ''' Slot-view counterpart of UpdateCadView_scale. Here the ratio always comes from the first
    ''' selected SlotViewItem, even when a later one has a fixed scale. Visibility still depends on
    ''' whether any slot view has Scale &gt; 0.
    ''' </summary>
    Private Sub UpdateSlotView_zoom()
        Dim myDRV As IEnumerable(Of IReportItem)
        Dim myScaledDRV As IEnumerable(Of IReportItem)
        Dim mySameRatioDRV As IEnumerable(Of IReportItem)
        Dim mySelectedView As SlotViewItem
        Dim myRatio As Single

        If Me.report_editor Is Nothing Then
            Exit Sub
        End If

        If Me.report_editor.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        myDRV = Me.report_editor.SelectedItemsCollection.Where(Function(x As IReportItem) TypeOf x Is SlotViewItem)

        If myDRV.Count = 0 Then
            Exit Sub
        End If

        myScaledDRV = myDRV.Where(Function(x As IReportItem) CType(x, SlotViewItem).Scale > 0)

        mySelectedView = CType(myDRV(0), SlotViewItem)

        If mySelectedView.Viewport Is Nothing Then
            Exit Sub
        End If

        myRatio = mySelectedView.Viewport.Ratio

        mySameRatioDRV = If(myDRV.Count > 0,
            myDRV.Where(Function(x As IReportItem) CType(x, SlotViewItem).Viewport IsNot Nothing AndAlso CType(x, SlotViewItem).Viewport.Ratio = myRatio),
            New List(Of IReportItem))

        If myRatio * 1000 > Me.slider_slot_view.Maximum Then
            Me.slider_slot_view.Maximum = CInt(myRatio * 1000)
        End If

        If myRatio * 1000 < Me.slider_slot_view.Minimum Then
            Me.slider_slot_view.Minimum = CInt(myRatio * 1000)
        End If

        ' As for the CAD view slider, showing the ratio writes no scale to the selected views.
        RemoveHandler Me.slider_slot_view.ValueChanged, AddressOf slider_slot_view_ValueChanged
        Me.slider_slot_view.Value = CInt(myRatio * 1000)
        AddHandler Me.slider_slot_view.ValueChanged, AddressOf slider_slot_view_ValueChanged

        Me.lbl_slot_view_scale.Text = If(mySameRatioDRV.Count = myDRV.Count,
            String.Format(My.Resources.UI_Strings.str_Drawing_Scale, New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.Round, 1.0).RoundToString(myRatio)),
            My.Resources.UI_Strings.str_Drawing_Scale2)

        Me.slider_slot_view.Visible = myScaledDRV.Count > 0
    End Sub

#Disable Warning IDE1006 ' Benennungsstile
    ''' <summary>
    ''' The button is toggled before any check, so with an empty selection it flips state although
    ''' no item is written.
    ''' </summary>
    Private Sub tsi_stope_view_pan_Click(sender As Object, e As EventArgs) Handles btn_cad_view_pan.Click
#Enable Warning IDE1006 ' Benennungsstile
        Dim mySelectedStopeView As CadViewItem

        Me.btn_cad_view_pan.Checked = Not Me.btn_cad_view_pan.Checked

        If Me.report_editor Is Nothing OrElse Me.report_editor.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        ' Only the first selected item is considered. TryCast gives Nothing for any other item
        ' type, and the exit after it skips the write.
        mySelectedStopeView = TryCast(Me.report_editor.SelectedItems(0), CadViewItem)

        If mySelectedStopeView Is Nothing Then
            Exit Sub
        End If

        mySelectedStopeView.EnablePanning = Me.btn_cad_view_pan.Checked

        ' Invalidate repaints the editor so the changed panning setting takes effect on screen.
        Me.report_editor.Invalidate()
    End Sub

    ''' <summary>
    ''' Turns the slider value back into a ratio and writes it to every selected CAD view that has a
    ''' viewport and a fixed scale. Example: a value of 2500 gives 2.5. UpdateCadView_scale detaches
    ''' this handler while it sets Value, so only user moves reach this code.
    ''' </summary>
    Private Sub slider_cad_view_ValueChanged(sender As Object, e As EventArgs) Handles slider_cad_view.ValueChanged

        If Me.report_editor Is Nothing Then
            Exit Sub
        End If

        If Me.report_editor.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        Dim myValue As Single = Me.slider_cad_view.Value / 1000.0F

        Dim selStopeViews As IEnumerable(Of IReportItem) = Me.report_editor.SelectedItemsCollection.Where(Function(x As IReportItem) TypeOf x Is CadViewItem)

        For Each reportItem As IReportItem In selStopeViews
            Dim item As CadViewItem = TryCast(reportItem, CadViewItem)
            If item Is Nothing OrElse item.Viewport Is Nothing Then
                Continue For
            End If
            ' Views with Scale 0 are skipped, so moving the slider never turns an automatic view
            ' into a fixed-scale one.
            If item.Scale > 0 Then
                item.Scale = myValue
            End If

        Next
    End Sub

End Class
