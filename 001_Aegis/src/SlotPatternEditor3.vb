' A form for editing one slot pattern. The constructor takes the pattern passed in, or creates a
' new one with a generated name, binds it to SlotEditor1 and the property grid, and wires the
' ribbon, editor and pattern events. Changes raised by the pattern set a dirty flag, which
' FormClosing uses to choose between saving silently, prompting or closing. SaveSlotPattern
' validates the pattern before writing it to its file or to a chosen folder. For each unit system
' the form keeps a most-recent-first list of common radii, capped by MAX_NUM_DIAMETERS, and
' rebuilds the add-hole menu from it whenever a radius is used. Those lists, the view toggles, the
' snap, the radius and the splitter layout are read from and written to the global string map by
' LoadShowOptions and SaveShowOptions.
Imports calmeZo.Utilities.Strings

Public Class SlotPatternEditor3


#Region "Constants"

    ''' <summary>
    ''' Cap on a common-radii list. When a new value arrives and the list already holds more than 14
    ''' entries, ApplyCommonRadius drops the last entry before inserting, so a list that starts at
    ''' 15 or fewer never grows past 15.
    ''' </summary>
    Const MAX_NUM_DIAMETERS = 15
    ''' <summary>
    ''' Prefix only; "Metric" or "Imperial" is appended to form the two keys that hold the
    ''' comma-separated common-radii lists.
    ''' </summary>
    Const KEY_SlotPatternEditorCR As String = "SlotPatternEditorCR"
    Const KEY_SelectedRadiusMetric As String = "SelectedRadiusMetric"
    Const KEY_SelectedRadiusImperial As String = "SelectedRadiusImperial"
    Const KEY_SelectedSnapMetric As String = "SelectedSnapMetric"
    Const KEY_SelectedSnapImperial As String = "SelectedSnapImperial"
    Const KEY_ShowGridSaved As String = "ShowGridSaved"
    Const KEY_ShowHoleIDsSaved As String = "ShowHoleIDsSaved"
    Const KEY_ShowHoleSequenceSaved As String = "ShowHoleSequenceSaved"
    Const KEY_ShowScaleSaved As String = "ShowScaleSaved"
    Const KEY_SnapsEnabledSaved As String = "SnapsEnabledSaved"
    Const KEY_SplitterPositionSaved As String = "SplitterPositionSaved"
    Const KEY_ExpandedSaved As String = "ExpandedSaved"

#End Region


#Region "Variable Declarations"

    ''' <summary>
    ''' Working pattern shown in SlotEditor1 and the property grid; every edit, validation and save
    ''' acts on this object.
    ''' </summary>
    Dim _slotPattern As UUBase.Common.Core.SlotPattern
    ''' <summary>
    ''' Pattern passed in or loaded from file. GetUniqueSlotNameID excludes it by reference, and
    ''' SaveSlotPattern replaces it with a clone after each save.
    ''' </summary>
    Dim _originalSlotPattern As UUBase.Common.Core.SlotPattern
    'Form closing flags
    Dim _closeWithSave As Boolean = False
    ''' <summary>
    ''' Dirty flag: set by SlotPattern_Changed, cleared only by a SaveSlotPattern call that passes
    ''' validation.
    ''' </summary>
    Dim _makeChangesDialogResult As Boolean = False

    ''' <summary>
    ''' Whole-pattern object for the property grid, shown whenever no hole is selected.
    ''' </summary>
    Private _props As CustomSlotProperties
    ''' <summary>
    ''' Held so that AddItemsToAddHoleButton can remove the previous PopupClose handler before
    ''' attaching one for its new custom text box.
    ''' </summary>
    Private _customHolePopupCloseHandler As EventHandler

    ''' <summary>
    ''' Fallback lists, used only when the global map has no stored list for the unit system.
    ''' </summary>
    Dim _CRstringMetric As String
    Dim _CRstringImperial As String

    'Slot Editor Common Radii
    Private _slotEditorCommonRadiiMetric As Generic.List(Of Double)
    ''' <summary>
    ''' Index 0 is the most recently used radius; ApplyCommonRadius keeps that order and
    ''' AddItemsToAddHoleButton sorts a copy for display.
    ''' </summary>
    Private _slotEditorCommonRadiiImperial As Generic.List(Of Double)

#End Region

    ''' <summary>Edits a copy of the slot pattern (a new one with a unique name when Nothing), as btn_open does for a file.</summary>
    Public Sub New(globalSettings As GlobalSettings, pattern As UUBase.Common.Core.SlotPattern)
        MyBase.New(globalSettings)
        InitializeComponent()
        ' The reference is kept as given; the editor then works on the result of Clone, not on
        ' this object.
        _originalSlotPattern = pattern
        If pattern IsNot Nothing Then
            _slotPattern = pattern.Clone
        Else
            _slotPattern = New UUBase.Common.Core.SlotPattern
            ' A new pattern gets a name that no stored pattern uses, from GetUniqueSlotNameID.
            _slotPattern.Id = GetUniqueSlotNameID(My.Resources.UI_Strings.str_Slot_)
        End If
        descriptionStromaTextbox.Text = _slotPattern.Description
        txtBSlotName.Text = _slotPattern.Id
        ' DisplayBaseUnits still holds its default False at this point, so the wrapper and
        ' LoadShowOptions below take the imperial branch unless the base constructor sets it.
        _props = New CustomSlotProperties(_slotPattern) With {.DisplayBaseUnits = DisplayBaseUnits}
        AdvPropertyGridHoles.SelectedObject = _props
        AdvPropertyGridHoles.HelpType = DevComponents.DotNetBar.ePropertyGridHelpType.Disabled
        ' Attaches the button, editor and pattern handlers before any setter below runs, so the
        ' Radius and UseSnaps changes made during loading reach their handlers.
        InitializeSlotProperties()
        ' The common hole radii (m) offered while none are remembered: 51 to 152 mm, and 2 to 6 inch holes.
        _CRstringMetric = "0.0255,0.032,0.038,0.0445,0.051,0.0635,0.076"
        _CRstringImperial = "0.0254,0.03175,0.0381,0.04445,0.0508,0.0635,0.0762"
        ' Must run before the two menu builders: AddItemsToAddHoleButton copies the common-radii
        ' lists, and constructing a List from Nothing throws.
        LoadShowOptions()
        ' Ends by setting Snap to a fixed default for the unit system, so this call replaces the
        ' snap value that LoadShowOptions just restored.
        AddItemsToSnapButton()
        AddItemsToAddHoleButton()
        ' The slot is assigned last, after the context menu and both ribbon menus exist.
        SlotEditor1.BuildContextMenu(ContextMenuBar1)
        SlotEditor1.Slot = _slotPattern
    End Sub

#Region "Properties"

    Public Property DisplayBaseUnits As Boolean
        Get
            Return _displayBaseUnits
        End Get
        Set(value As Boolean)
            ' Only an actual change does anything. Only SlotEditor1.CommonRadii is switched here;
            ' the snap and add-hole menus stay as built until they are rebuilt.
            If _displayBaseUnits <> value Then
                _displayBaseUnits = value

                'Refresh the common radii.
                If _slotEditorCommonRadiiImperial IsNot Nothing AndAlso _slotEditorCommonRadiiMetric IsNot Nothing Then

                    SlotEditor1.CommonRadii = If(_displayBaseUnits, _slotEditorCommonRadiiMetric.ToArray, _slotEditorCommonRadiiImperial.ToArray)

                End If

            End If

        End Set
    End Property
    ''' <summary>
    ''' True selects the metric branch in every unit-dependent method of this form.
    ''' </summary>
    Private _displayBaseUnits As Boolean


    Public Property UseSnaps As Boolean
        Get
            Return _useSnaps
        End Get
        Set(value As Boolean)
            ' Writing btn_snap.Checked below raises CheckedChanged, which calls ToggleUseSnaps and
            ' comes back here; this equality test stops that re-entry.
            If value <> _useSnaps Then
                _useSnaps = value
                If _useSnaps Then
                    ' A new GridSnap is built from the current _snap; turning snaps off clears the
                    ' editor's snap.
                    SlotEditor1.GridSnap = New GridSnap(_snap)
                Else
                    SlotEditor1.GridSnap = Nothing
                End If
                btn_snap.Checked = _useSnaps
            End If
        End Set
    End Property
    Private _useSnaps As Boolean

    Public Property Snap As Double
        Get
            Return _snap
        End Get
        Set(value As Double)
            ' Changes smaller than 1e-5 are ignored. For example, setting 0.0500001 while the snap
            ' is 0.05 leaves everything untouched, including the caption.
            If Math.Abs(value - _snap) < 0.00001 Then Exit Property
            _snap = value
            ' The editor is only updated while snaps are on; UseSnaps picks up _snap when snaps
            ' are turned on later.
            If UseSnaps = True Then SlotEditor1.GridSnap = New GridSnap(_snap)
            'Update caption to represent selection
            For Each bI As DevComponents.DotNetBar.ButtonItem In btn_snap.SubItems
                ' The caption follows the first submenu item whose Tag equals the snap exactly; if
                ' none matches, the caption keeps its old text.
                If CDbl(bI.Tag) = _snap Then
                    btn_snap.Text = bI.Text
                    Exit Property
                End If
            Next
        End Set
    End Property
    Private _snap As Double

    Public Property Radius As Double
        Get
            Return _radius
        End Get
        Set(value As Double)
            ' Uses the same 1e-5 tolerance as Snap, which also keeps the menu rebuild in
            ' ApplyCommonRadius from repeating for an unchanged value.
            If Math.Abs(value - _radius) < 0.00001 Then Exit Property
            _radius = value

            'User expects to enter diameter, and have snap create radius.
            SlotEditor1.SelectedHoles.Clear()

            ' The editor gets a one-element radii array, and ApplyCommonRadius then moves that
            ' radius to the front of the current unit's list and rebuilds the add-hole menu.
            SlotEditor1.Radii = New Double() {_radius}
            ApplyCommonRadius(SlotEditor1.Radii)

            ' The caption shows a diameter, e.g. radius 25.4 is shown through
            ' DiameterString(50.8).
            btn_insert_hole.Text = SlotEditor1.DiameterString(2 * _radius)
        End Set
    End Property
    Private _radius As Double

    Public Property SlotEditorAction As SlotEditor.ModeType
        Get
            Return _SlotEditorAction
        End Get
        Set(value As SlotEditor.ModeType)
            ' Mirrors the editor mode onto the five tool buttons, so at most one is checked;
            ' Selection leaves all five unchecked.
            If _SlotEditorAction <> value Then
                _SlotEditorAction = value
                btn_insert_hole.Checked = _SlotEditorAction = SlotEditor.ModeType.AddHole
                btn_measure.Checked = _SlotEditorAction = SlotEditor.ModeType.Measuring
                btn_paste.Checked = _SlotEditorAction = SlotEditor.ModeType.Pasting
                btn_boundary.Checked = _SlotEditorAction = SlotEditor.ModeType.AddPolyline
                btn_sequence.Checked = _SlotEditorAction = SlotEditor.ModeType.Sequencing
            End If
        End Set
    End Property
    Private _SlotEditorAction As SlotEditor.ModeType

#End Region


#Region "Property Constants"
    ''' <summary>
    ''' Each value is the exact name of one of the properties above, so renaming a property means
    ''' changing its constant too.
    ''' </summary>
    Public Const DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER As String = "DisplayBaseUnits"
    Public Const USE_SNAPS_PROPERTY_IDENTIFIER As String = "UseSnaps"
    Public Const SNAP_VALUE_PROPERTY_IDENTIFIER As String = "Snap"
    Public Const CURRENT_RADIUS_PROPERTY_IDENTIFIER As String = "Radius"
    Public Const EDITOR_ACTION_PROPERTY_IDENTIFIER As String = "SlotEditorAction"
#End Region


#Region "Form - Open and Closing"

    ''' <summary>
    ''' Select Case True runs only the first true case. OK sets _closeWithSave, so a dirty pattern
    ''' is saved without a prompt. Otherwise a dirty pattern asks Yes/No/Cancel: No closes and drops
    ''' the edits, Cancel keeps the form open. A save that fails validation sets e.Cancel inside
    ''' ValidateSlotNameOnClose. SaveShowOptions runs on every path, even when the close is
    ''' cancelled.
    ''' </summary>
    Private Sub SlotPatternEditor3_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        'Prompt to save
        Dim result As DialogResult
        Select Case True
            Case _closeWithSave = True
                ' Reset first, so that if the save is refused and the form stays open, a later
                ' close goes through the prompt instead.
                _closeWithSave = False
                If _makeChangesDialogResult = True Then
                    SaveSlotPattern(e)
                End If

            Case _makeChangesDialogResult = True
                result = MessageBox.Show(Me, My.Resources.UI_Strings.str_Changes_have_been_made_Do_you_want_to, My.Resources.UI_Strings.str_Changes_Made, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                Select Case True
                    Case result = Windows.Forms.DialogResult.Cancel
                        e.Cancel = True

                    Case result = Windows.Forms.DialogResult.No

                    Case result = Windows.Forms.DialogResult.Yes
                        SaveSlotPattern(e)

                End Select

        End Select
        'Post Close Cleanup
        SaveShowOptions()

    End Sub

#End Region


#Region "Form - Menu Options"

#Region "File Options"
    ''' <summary>
    ''' Saves without closing. No close arguments are passed, so a failed validation only shows its
    ''' message.
    ''' </summary>
    Private Sub Btn_save_Click(sender As System.Object, e As EventArgs)
        SaveSlotPattern()

    End Sub

    Private Sub PasteSelection(sender As Object, e As EventArgs)
        SlotEditor1.PasteHolesFromClipboard()

    End Sub

    Private Sub CutSelectedHoles(sender As Object, e As EventArgs)
        ' Copying comes first so the clipboard gets the holes while they are still selected.
        SlotEditor1.CopySelectedHolesToClipboard()
        SlotEditor1.DeleteSelectedHoles()

    End Sub

    Private Sub CopySelection(sender As Object, e As EventArgs)
        SlotEditor1.CopySelectedHolesToClipboard()

    End Sub
#End Region


#Region "Slot Tools Ribbon Bar"
    Private Sub Btn_measure_Click(sender As System.Object, e As EventArgs)
        ' Checked reflects the current mode through SlotEditorAction, so clicking an active tool
        ' returns the editor to Selection and clicking an inactive tool starts it. The same toggle
        ' is used by the add-hole and sequence buttons.
        SlotEditor1.Mode = If(btn_measure.Checked, SlotEditor.ModeType.Selection, SlotEditor.ModeType.Measuring)

    End Sub

    Private Sub Btn_boundary_Click(sender As System.Object, e As EventArgs)
        If btn_boundary.Checked Then
            SlotEditor1.Mode = SlotEditor.ModeType.Selection
        Else
            ' A pattern holds one boundary. Answering Yes removes the old one before drawing
            ' starts, and answering No leaves it and unchecks the button.
            If SlotEditor1.Slot.Boundary IsNot Nothing Then
                If MessageBox.Show(Me, String.Format(My.Resources.UI_Strings.str_Slot_pattern_already_has_boundary_Do, Environment.NewLine), "", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then
                    btn_boundary.Checked = False
                    Exit Sub
                Else
                    SlotEditor1.Slot.Boundary = Nothing
                End If
            End If

            ' The drawn outline arrives later through SlotEditor1_PolylineSpecified, which stores
            ' it as the boundary.
            SlotEditor1.Mode = SlotEditor.ModeType.AddPolyline
        End If

    End Sub

    Private Sub UserPickedNewSnap(sender As Object, e As EventArgs)
        'Set snap value
        Snap = DirectCast(DirectCast(sender, DevComponents.DotNetBar.ButtonItem).Tag, Double)
        ' Setting Checked raises CheckedChanged, so choosing a snap size also turns snapping on
        ' through ToggleUseSnaps.
        btn_snap.Checked = True

    End Sub

    Private Sub btn_snap_Click(sender As Object, e As EventArgs)
        ' Only flips the check; the CheckedChanged handler applies UseSnaps, so programmatic
        ' changes to Checked take the same route.
        btn_snap.Checked = Not btn_snap.Checked

    End Sub

    Private Sub ToggleUseSnaps(sender As Object, e As EventArgs)
        UseSnaps = btn_snap.Checked

    End Sub

#Region "Snap Menu"
    ''' <summary>
    ''' Runs when the popup opens: clears every check, then checks the first item whose Tag equals
    ''' _snap exactly.
    ''' </summary>
    Private Sub UpdateSnapMenu(sender As System.Object, e As EventArgs)
        'Clear checks
        For Each bI As DevComponents.DotNetBar.ButtonItem In btn_snap.SubItems
            bI.Checked = False
        Next

        'Check the current snap
        For Each bI As DevComponents.DotNetBar.ButtonItem In btn_snap.SubItems
            If CDbl(bI.Tag) = _snap Then
                bI.Checked = True
                Exit For
            End If
        Next

    End Sub

#End Region
#End Region


#Region "Add Hole"
    Private Sub SelectTheWheel(sender As Object, e As EventArgs)
        ' Setting Radius moves this value to the front of the common list and rebuilds this menu
        ' before the editor switches to adding holes.
        Radius = DirectCast(DirectCast(sender, DevComponents.DotNetBar.ButtonItem).Tag, Double)
        SlotEditor1.Mode = SlotEditor.ModeType.AddHole

    End Sub

    Private Sub btn_insert_hole_Click(sender As System.Object, e As EventArgs)
        SlotEditor1.Mode = If(btn_insert_hole.Checked, SlotEditor.ModeType.Selection, SlotEditor.ModeType.AddHole)

    End Sub

#Region "Add Hole Menu"
    ''' <summary>
    ''' TryCast skips the custom-diameter TextBoxItem, which is not a ButtonItem. Only an item whose
    ''' Tag equals _radius exactly is checked, and it also sets the caption.
    ''' </summary>
    Private Sub UpdateAddHoleMenu(sender As System.Object, e As EventArgs)
        For Each item As Object In btn_insert_hole.SubItems
            Dim bI As DevComponents.DotNetBar.ButtonItem = TryCast(item, DevComponents.DotNetBar.ButtonItem)
            If bI Is Nothing Then Continue For
            bI.Checked = False
        Next
        For Each item As Object In btn_insert_hole.SubItems
            Dim bI As DevComponents.DotNetBar.ButtonItem = TryCast(item, DevComponents.DotNetBar.ButtonItem)
            If bI Is Nothing OrElse CDbl(bI.Tag) <> _radius Then Continue For
            bI.Checked = True
            btn_insert_hole.Text = bI.Text
            Exit For
        Next

    End Sub

#End Region
#End Region


#Region "View Options"
    Private Sub btn_view_hole_labels_Click(sender As Object, e As EventArgs)
        ' Each view toggle flips its own check and pushes it to the editor; SaveShowOptions stores
        ' the editor's value when the form closes.
        btn_view_hole_labels.Checked = Not btn_view_hole_labels.Checked
        SlotEditor1.ShowHoleLabels = btn_view_hole_labels.Checked

    End Sub

    Private Sub btn_show_grid_Click(sender As Object, e As EventArgs)
        btn_show_grid.Checked = Not btn_show_grid.Checked
        SlotEditor1.ShowGrid = btn_show_grid.Checked

    End Sub

    Private Sub btn_show_sequence_Click(sender As Object, e As EventArgs)
        btn_show_sequence.Checked = Not btn_show_sequence.Checked
        SlotEditor1.ShowSequenceLabels = btn_show_sequence.Checked

    End Sub

    Private Sub btn_show_scale_Click(sender As Object, e As EventArgs)
        btn_show_scale.Checked = Not btn_show_scale.Checked
        SlotEditor1.ShowRatio = btn_show_scale.Checked

    End Sub

    Private Sub btn_sequence_Click(sender As System.Object, e As EventArgs)
        SlotEditor1.Mode = If(btn_sequence.Checked, SlotEditor.ModeType.Selection, SlotEditor.ModeType.Sequencing)

    End Sub

#End Region

#End Region


#Region "Form - Button Options"
    Private Sub btn_ok_Click(sender As Object, e As EventArgs)
        ' Tells FormClosing to save a dirty pattern instead of prompting.
        _closeWithSave = True

        Close()

    End Sub

    Private Sub btn_abort_Click(sender As Object, e As EventArgs)
        ' A plain close; FormClosing still prompts if the pattern has unsaved changes.
        Close()

    End Sub

#End Region


#Region "Property Grid Updates"
    ''' <summary>
    ''' Wrappers are built fresh on each selection change with the current DisplayBaseUnits. One
    ''' hole shows a single wrapper, several holes go to SelectedObjects for a combined edit, and
    ''' Nothing or an empty list falls back to _props.
    ''' </summary>
    Private Sub SlotEditor1_SelectionChanged(sender As System.Object, e As EventArgs)
        'Handles other display updates on selection or on load

        Dim holesToShow As Generic.List(Of UUBase.Common.Core.SlotPatternHole) = SlotEditor1.SelectedHoles

        Select Case True
            Case holesToShow Is Nothing
                AdvPropertyGridHoles.SelectedObject = _props


            ' An empty list matches none of the first three cases and reaches Case Else.
            Case holesToShow IsNot Nothing AndAlso holesToShow.Count = 1
                Dim h As UUBase.Common.Core.SlotPatternHole = holesToShow.First
                Dim bob As New CustomSlotPatternHole(h, _slotPattern) With {.DisplayBaseUnits = DisplayBaseUnits}

                AdvPropertyGridHoles.SelectedObject = bob
            Case holesToShow IsNot Nothing AndAlso holesToShow.Count > 1
                Dim hc As New Generic.List(Of CustomSlotPatternHole)
                For Each h As UUBase.Common.Core.SlotPatternHole In holesToShow
                    hc.Add(New CustomSlotPatternHole(h, _slotPattern) With {.DisplayBaseUnits = DisplayBaseUnits})
                Next
                AdvPropertyGridHoles.SelectedObjects = hc.ToArray

            Case Else

                AdvPropertyGridHoles.SelectedObject = _props

        End Select


    End Sub

    Private Sub SlotEditor1_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        Select Case True
            ' Only Mode changes matter here; every other property name passes through with no
            ' action.
            Case e.PropertyName <> "Mode"
                'If property is not a problem, ignore it!!

            Case Else
                ' Copies the editor mode into SlotEditorAction, which keeps the tool buttons
                ' checked to match.
                SlotEditorAction = SlotEditor1.Mode

                'Special reaction for when a Seq Number is being applied thru Property Grid
                If btn_show_sequence.Checked Then SlotEditor1.ShowSequenceLabels = True
                ' On entering AddHole, the selection is cleared and the editor's radii reset to
                ' the current Radius, so the new hole uses the selected size.
                If SlotEditorAction = SlotEditor.ModeType.AddHole Then
                    SlotEditor1.SelectedHoles.Clear()
                    SlotEditor1.Radii = New Double() {_radius}
                    SlotEditor1.Loaded = False
                End If

        End Select
    End Sub

    Private Sub SlotEditor1_PolylineSpecified(sender As Object, eventArgs As SlotEditor.PolylineEventArgs)
        Dim points As PointF() = eventArgs.Points

        ' Closes the outline when needed. For example, points A,B,C become A,B,C,A; A,B,C,A is
        ' kept as it is.
        If points.Last.Equals(points(0)) = False Then points = (New Generic.List(Of PointF)(points) From {points(0)}).ToArray

        Dim poly As New UUBase.Common.Math.Geometry.PathF(points)
        ' A self-intersecting outline is rejected with an error message, and either button only
        ' dismisses it. The editor stays in polyline mode and the boundary is left as it was.
        If poly.SelfIntersects() = True Then
            MessageBox.Show(Me, My.Resources.UI_Strings.str_slot_boundary_must_not_self_intersect, My.Resources.UI_Strings.str_Error, MessageBoxButtons.OKCancel, MessageBoxIcon.Error)
            Exit Sub
        End If

        SlotEditor1.Slot.Boundary = poly
        SlotEditor1.Mode = SlotEditor.ModeType.Selection


    End Sub

    Private Sub descriptionStromaTextbox_Validated(sender As Object, e As EventArgs)
        ' Copied when the box loses focus after validation, so the pattern sees the text only once
        ' the user leaves the box.
        _slotPattern.Description = descriptionStromaTextbox.Text

    End Sub


    ''' <summary>
    ''' Validity and tooltip depend only on whether the name is empty. The text is written to the
    ''' pattern either way, so an empty Id can reach ValidateSlotNameOnClose, which blocks it.
    ''' </summary>
    Private Sub CustomValidator_SlotName1_ValidateValue(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.Validator.ValidateValueEventArgs)
        Select Case True
            Case Not String.IsNullOrEmpty(txtBSlotName.Text)
                e.IsValid = True
                SuperTooltip1.SetSuperTooltip(txtBSlotName, New DevComponents.DotNetBar.SuperTooltipInfo(My.Resources.UI_Strings.str_Slot_Name, Nothing, My.Resources.UI_Strings.str_The_name_of_the_slot_as_it_will_be_seen_in, My.Resources.Resources.text_24x24, Nothing, DevComponents.DotNetBar.eTooltipColor.Gray))

            Case Else
                e.IsValid = False
                SuperTooltip1.SetSuperTooltip(txtBSlotName, New DevComponents.DotNetBar.SuperTooltipInfo(My.Resources.UI_Strings.str_Empty_Name, Nothing, My.Resources.UI_Strings.str_The_name_of_the_slot_cannot_be_nothing, My.Resources.Resources.error_red_24x24, Nothing, DevComponents.DotNetBar.eTooltipColor.Gray))
        End Select
        _slotPattern.Id = txtBSlotName.Text

    End Sub

    ''' <summary>
    ''' SlotNameExists returns True for any non-empty name, so this validator passes in the same
    ''' cases as the first one and differs only in the tooltip it shows on failure.
    ''' </summary>
    Private Sub CustomValidator_SlotName2_ValidateValue(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.Validator.ValidateValueEventArgs)
        Select Case True
            Case SlotNameExists(txtBSlotName.Text)
                e.IsValid = True
                SuperTooltip1.SetSuperTooltip(txtBSlotName, New DevComponents.DotNetBar.SuperTooltipInfo(My.Resources.UI_Strings.str_Slot_Name, Nothing, My.Resources.UI_Strings.str_The_name_of_the_slot_as_it_will_be_seen_in, My.Resources.Resources.text_24x24, Nothing, DevComponents.DotNetBar.eTooltipColor.Gray))
            Case Else
                e.IsValid = False
                SuperTooltip1.SetSuperTooltip(txtBSlotName, New DevComponents.DotNetBar.SuperTooltipInfo(My.Resources.UI_Strings.str_Invalid_Name, Nothing, My.Resources.UI_Strings.str_slot_pattern_template_already_exists, My.Resources.Resources.error_red_32x32, Nothing, DevComponents.DotNetBar.eTooltipColor.Gray))
        End Select
        'Set the slot name
        _slotPattern.Id = txtBSlotName.Text

    End Sub
#End Region


#Region "Slot Properties"
    ''' <summary>
    ''' Called once from the constructor. Each AddHandler here adds a further subscription, so
    ''' calling this again would make each handler run once per call.
    ''' </summary>
    Private Sub InitializeSlotProperties()
        'File and clipboard buttons
        With btn_save
            AddHandler .Click, AddressOf Btn_save_Click

        End With

        With btn_copy
            AddHandler .Click, AddressOf CopySelection
        End With

        With btn_cut
            AddHandler .Click, AddressOf CutSelectedHoles
        End With

        With btn_paste
            AddHandler .Click, AddressOf PasteSelection
        End With

        'Add hole button
        With btn_insert_hole
            AddHandler .Click, AddressOf btn_insert_hole_Click
            AddHandler .PopupOpen, AddressOf UpdateAddHoleMenu
        End With

        'Measure button
        With btn_measure
            AddHandler .Click, AddressOf Btn_measure_Click
        End With

        'Boundary button
        With btn_boundary
            AddHandler .Click, AddressOf Btn_boundary_Click
        End With

        'snap button
        With btn_snap
            ' Click only flips Checked, and CheckedChanged applies UseSnaps.
            AddHandler .CheckedChanged, AddressOf ToggleUseSnaps
            AddHandler .Click, AddressOf btn_snap_Click
            AddHandler .PopupOpen, AddressOf UpdateSnapMenu
        End With

        'Sequence button
        With btn_sequence
            AddHandler .Click, AddressOf btn_sequence_Click
        End With

        'View buttons
        With btn_view_hole_labels
            AddHandler .Click, AddressOf btn_view_hole_labels_Click
        End With

        With btn_show_grid
            AddHandler .Click, AddressOf btn_show_grid_Click
        End With

        With btn_show_scale
            AddHandler .Click, AddressOf btn_show_scale_Click

        End With

        'Show Sequence
        With btn_show_sequence
            AddHandler .Click, AddressOf btn_show_sequence_Click

        End With

        'Buttons to close screen and/or save
        With btn_ok
            AddHandler .Click, AddressOf btn_ok_Click

        End With
        With btn_abort
            AddHandler .Click, AddressOf btn_abort_Click

        End With


        'Property Grid updates
        AddHandler SlotEditor1.PropertyChanged, AddressOf SlotEditor1_PropertyChanged

        AddHandler SlotEditor1.PolylineSpecified, AddressOf SlotEditor1_PolylineSpecified
        AddHandler SlotEditor1.SelectionChanged, AddressOf SlotEditor1_SelectionChanged
        AddHandler descriptionStromaTextbox.Validated, AddressOf descriptionStromaTextbox_Validated
        AddHandler CustomValidator1.ValidateValue, AddressOf CustomValidator_SlotName1_ValidateValue
        AddHandler CustomValidator2.ValidateValue, AddressOf CustomValidator_SlotName2_ValidateValue

        ' Attaches the pattern handlers to the current _slotPattern, which the constructor has
        ' already set.
        AddSlotPatternEvents()

    End Sub


#Region "SlotPattern Events"
    Private Sub SlotPattern_Changed(sender As Object, e As EventArgs)
        ' Any change marks the pattern dirty, enables Save and refreshes the grid, so edits made
        ' on the canvas show up in the open property view.
        _makeChangesDialogResult = True
        btn_save.Enabled = True
        AdvPropertyGridHoles.RefreshPropertyValues()

    End Sub

    Private Sub SlotPattern_HolePropertyChanged(sender As Object, e As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of UUBase.Common.Core.SlotPatternHole).ElementPropertyChangedEventArgs)
        Dim hole As UUBase.Common.Core.SlotPatternHole = e.Element
        If hole IsNot Nothing Then
            ' Each hole property change sends that hole's radii through ApplyCommonRadius, which
            ' rebuilds the add-hole menu once per radius.
            ApplyCommonRadius(hole.Radii)
        End If

    End Sub

    Private Sub SlotPattern_HoleCollectionChanged(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        ' Removals and resets carry no NewItems and are ignored.
        If e IsNot Nothing AndAlso e.NewItems IsNot Nothing Then
            For Each item As Object In e.NewItems
                Dim hole As UUBase.Common.Core.SlotPatternHole = TryCast(item, UUBase.Common.Core.SlotPatternHole)
                If hole IsNot Nothing AndAlso String.IsNullOrEmpty(hole.ID) Then
                    ' A new hole without an ID gets the lowest free numeric ID among the pattern's
                    ' holes.
                    hole.ID = FindAvailabelHoleIdentifier(_slotPattern.Holes).ToString

                End If
                If hole Is Nothing Then Continue For
                ' Every added hole's radii go into the common-radii list, whether or not its ID
                ' was just assigned.
                ApplyCommonRadius(hole.Radii)

            Next
        End If
    End Sub

    Private Sub AddSlotPatternEvents()
        ' Also called by btn_open_Click for each newly loaded pattern.
        If _slotPattern IsNot Nothing Then
            AddHandler _slotPattern.Changed, AddressOf SlotPattern_Changed
            AddHandler _slotPattern.HolePropertyChanged, AddressOf SlotPattern_HolePropertyChanged
            AddHandler _slotPattern.HoleCollectionChanged, AddressOf SlotPattern_HoleCollectionChanged

        End If

    End Sub
#End Region


#Region "Snap Menu"

    Private Sub AddItemsToSnapButton()
        Dim maxWidth As Integer = 0

        ' Cleared first so that a rebuild replaces the items instead of appending to them.
        btn_snap.SubItems.Clear()
        If _displayBaseUnits Then
            For Each d As Double In New Double() {0.001, 0.005, 0.01, 0.05, 0.1, 0.25, 0.5, 1, 5}
                ' Metric items store the listed number unchanged in Tag and show it with a unit
                ' label.
                Dim bI As New DevComponents.DotNetBar.ButtonItem(d.ToString, String.Format("{0} {1}", d.ToString, My.Resources.UI_Strings.String3436))
                AddHandler bI.Click, AddressOf UserPickedNewSnap
                bI.Tag = d
                btn_snap.SubItems.Add(bI)
            Next
        Else
            Dim snapList As Tuple(Of String, Double)() = {
                New Tuple(Of String, Double)(My.Resources.UnitsOfMeasure.str_inches_in, 0.0625),
                New Tuple(Of String, Double)(My.Resources.UnitsOfMeasure.str_inches_in, 0.125),
                New Tuple(Of String, Double)(My.Resources.UnitsOfMeasure.str_inches_in, 0.25),
                New Tuple(Of String, Double)(My.Resources.UnitsOfMeasure.str_inches_in, 0.5),
                New Tuple(Of String, Double)(My.Resources.UnitsOfMeasure.str_inches_in, 1.0),
                New Tuple(Of String, Double)(My.Resources.UnitsOfMeasure.str_inches_in, 2.0),
                New Tuple(Of String, Double)(My.Resources.UnitsOfMeasure.str_inches_in, 3.0),
                New Tuple(Of String, Double)(My.Resources.UnitsOfMeasure.str_inches_in, 6.0),
                New Tuple(Of String, Double)(My.Resources.UnitsOfMeasure.str_inches_in, 12.0),
                New Tuple(Of String, Double)(My.Resources.UnitsOfMeasure.str_inches_in, 24.0),
                New Tuple(Of String, Double)(My.Resources.UnitsOfMeasure.str_inches_in, 60.0)}

            For Each item As Tuple(Of String, Double) In snapList
                Dim bI As New DevComponents.DotNetBar.ButtonItem(item.Item2.ToString, String.Format("{0} {1}", item.Item2.ToString, item.Item1))
                AddHandler bI.Click, AddressOf UserPickedNewSnap
                ' Imperial items are labelled in inches but store the value converted from inches
                ' to mm. For example, 0.25 in stores 6.35 and 1 in stores 25.4, so Snap holds the
                ' same kind of number whichever menu set it.
                bI.Tag = UUBase.Common.Math.Units.Length.Convert(item.Item2, UUBase.Common.Math.Units.Length.Unit.[in], UUBase.Common.Math.Units.Length.Unit.mm)
                btn_snap.SubItems.Add(bI)
            Next
        End If

        For Each item As Object In btn_snap.SubItems
            Dim bI As DevComponents.DotNetBar.ButtonItem = TryCast(item, DevComponents.DotNetBar.ButtonItem)
            If bI Is Nothing Then Continue For

            ' The text is measured with btn_insert_hole's popup font; the widest item plus 60
            ' pixels becomes the fixed width of btn_snap.
            Dim sz As Size = TextRenderer.MeasureText(bI.Text, btn_insert_hole.PopupFont)
            Dim width As Integer = sz.Width
            If width > maxWidth Then maxWidth = width
        Next

        If _displayBaseUnits Then
            Snap = 0.05
        Else
            ' This is the same conversion used for the 1-inch item's Tag, so the exact-equality
            ' caption search in Snap matches that item.
            Snap = UUBase.Common.Math.Units.Length.Convert(1.0, UUBase.Common.Math.Units.Length.Unit.[in], UUBase.Common.Math.Units.Length.Unit.mm)
        End If

        btn_snap.FixedSize = New System.Drawing.Size(maxWidth + 60, btn_snap.FixedSize.Height)

    End Sub


#End Region


#Region "Add Hole Menu"

    Private Sub AddCustomHole(ByRef txtItem As DevComponents.DotNetBar.TextBoxItem)
        Dim res As Double = 0

        ' The text is parsed as a diameter in the current culture and accepted only strictly
        ' between 1e-5 and 1e6. Anything else, including empty text, changes nothing.
        If Double.TryParse(txtItem.Text, res) AndAlso (res > 0.00001 AndAlso res < 1000000.0) Then
            'diameter to radius
            res /= 2
            If _displayBaseUnits Then
                ' For example, "0.1" in metric becomes radius 0.05, then 50 after the m-to-mm
                ' conversion; "4" in imperial becomes 2 inches, then 50.8.
                res = UUBase.Common.Math.Units.Length.Convert(res, UUBase.Common.Math.Units.Length.Unit.m, UUBase.Common.Math.Units.Length.Unit.mm)
            Else
                res = UUBase.Common.Math.Units.Length.Convert(res, UUBase.Common.Math.Units.Length.Unit.[in], UUBase.Common.Math.Units.Length.Unit.mm)
            End If
            Radius = res

            SlotEditor1.Mode = SlotEditor.ModeType.AddHole
        End If

        ' The box is always emptied. If closing the popup after Return then runs the PopupClose
        ' handler, that handler parses an empty box and does nothing, so one entry is applied
        ' once.
        txtItem.Text = String.Empty

    End Sub


    ''' <summary>
    ''' Rebuilds the add-hole menu from a sorted copy, so the menu is ascending while the
    ''' common-radii list keeps its most-recent-first order. Each call replaces the PopupClose
    ''' handler on btn_insert_hole.
    ''' </summary>
    Private Sub AddItemsToAddHoleButton()
        btn_insert_hole.SubItems.Clear()

        ' Sorting a copy keeps the stored list in most-recent-first order while the menu is shown
        ' ascending.
        Dim radii As New Generic.List(Of Double)(If(_displayBaseUnits, _slotEditorCommonRadiiMetric, _slotEditorCommonRadiiImperial))
        radii.Sort()

        For Each d As Double In radii

            ' Tag keeps the radius for SelectTheWheel and UpdateAddHoleMenu; the text shows its
            ' diameter.
            Dim bI As New DevComponents.DotNetBar.ButtonItem(d.ToString, SlotEditor1.DiameterString(2 * d))

            bI.Stretch = True
            bI.Tag = d
            AddHandler bI.Click, AddressOf SelectTheWheel
            btn_insert_hole.SubItems.Add(bI)
        Next

        Dim tbItemCustomRadius As New DevComponents.DotNetBar.TextBoxItem(My.Resources.UI_Strings.str_Custom)

        ' The lambda captures this call's text box, so pressing Return applies what was typed and
        ' then closes the popup.
        AddHandler tbItemCustomRadius.KeyDown, Sub(sender As Object, e As KeyEventArgs)
                                                   'Trap return keystroke
                                                   If e.KeyCode = Keys.Return Then
                                                       AddCustomHole(tbItemCustomRadius)
                                                       btn_insert_hole.ClosePopup()
                                                   End If
                                               End Sub
        If _customHolePopupCloseHandler IsNot Nothing Then RemoveHandler btn_insert_hole.PopupClose, _customHolePopupCloseHandler
        ' Closing the popup in any way also applies whatever diameter is still typed in this
        ' call's box.
        _customHolePopupCloseHandler = Sub(sender As Object, e As EventArgs) AddCustomHole(tbItemCustomRadius)
        AddHandler btn_insert_hole.PopupClose, _customHolePopupCloseHandler

        btn_insert_hole.SubItems.Add(tbItemCustomRadius)

    End Sub
#End Region


#End Region


#Region "Form - Help"
    Private Sub SlotPatternEditor3_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
        ' Opens the help topic for this editor window.
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_SLOT_PATTERN_EDITOR_WINDOW)

    End Sub
#End Region


#Region "Form Part III:  Data Validation"

    ''' <summary>
    ''' Checks run in order and the first failure wins. Each failure shows a message, cancels the
    ''' close when close arguments are given, and returns False.
    ''' </summary>
    Private Function ValidateSlotNameOnClose(Optional ByRef e As FormClosingEventArgs = Nothing) As Boolean

        Select Case True
            Case _slotPattern.HoleCount = 0
                'Slot Pattern Must Contain At Least One Hole
                MessageBox.Show(Me, My.Resources.UI_Strings.str_Slot_Pattern_Must_Contain_At_Least_One, My.Resources.UI_Strings.str_Error, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                If e IsNot Nothing Then e.Cancel = True
                Return False

            ' Only holes that are loaded and still have Sequence -1 block the save; an unloaded
            ' hole with -1 passes. The editor is switched to Sequencing so the user can number
            ' them.
            Case _slotPattern.Holes.Where(Function(h) h.Sequence = -1 And h.Loaded = True).Count > 0
                MessageBox.Show(Me, String.Format(My.Resources.UI_Strings.str_This_pattern_contains_loaded_holes, Environment.NewLine, Environment.NewLine), My.Resources.UI_Strings.str_Unsequenced_Holes, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                If e IsNot Nothing Then e.Cancel = True
                SlotEditor1.Mode = SlotEditor.ModeType.Sequencing
                Return False

            ' Catches an empty Id, which the name validators can write into the pattern.
            Case String.IsNullOrEmpty(_slotPattern.Id)
                '00029591: [SlotPat_[InFil|FIFD]]Editor text box titles are not localized
                'slot editor must have name
                MessageBox.Show(Me, My.Resources.UI_Strings.str_The_slot_must_have_name, My.Resources.UI_Strings.str_Slot_Not_Named, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                If e IsNot Nothing Then e.Cancel = True
                Return False

            Case Not SlotNameExists(_slotPattern.Id)
                MessageBox.Show(Me, My.Resources.UI_Strings.str_slot_with_that_name_already_exists1, My.Resources.UI_Strings.str_Name_Already_Exists, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                If e IsNot Nothing Then e.Cancel = True
                Return False

            Case Else
                Return True

        End Select
    End Function

#End Region


#Region "Save and Form Closing"
    Private Sub SaveSlotPattern(Optional ByRef e As FormClosingEventArgs = Nothing)
        'Common function to update stuff when closing
        If Not ValidateSlotNameOnClose(e) Then Exit Sub

        _makeChangesDialogResult = False
        btn_save.Enabled = False

        ' Copied again from the text box so the saved Id matches what is shown, even if the box's
        ' validators have not run since the last edit.
        _slotPattern.Id = txtBSlotName.Text

        ' A pattern with no file name is saved through SaveFileToFolder, and the returned path is
        ' stored. Later saves then go straight to that file with SaveToFile.
        If String.IsNullOrWhiteSpace(_slotPattern.FileName) Then
            'Prompt for save
            _slotPattern.FileName = UUBase.Common.Core.SlotSaveObjectFactory.SaveFileToFolder(_slotPattern, ProjectConstants.SlotPatternPath, ProjectConstants.SlotPatternExtension, False)

        Else
            'Save without prompting
            UUBase.Common.Core.SlotSaveObjectFactory.SaveToFile(_slotPattern, _slotPattern.FileName)

        End If

        'Reset changes
        _originalSlotPattern = _slotPattern.Clone

    End Sub

#End Region


#Region "Form - Show and Hide Settings"

    'View and Form Settings
    Private Sub SaveShowOptions()
        'Save set of common radii
        Dim sb As New System.Text.StringBuilder
        ' Items are joined with commas and written with the invariant culture, matching the
        ' invariant parse in LoadShowOptions. For example, {0.05, 0.0381} is stored as
        ' "0.05,0.0381".
        For i As Integer = 0 To _slotEditorCommonRadiiMetric.Count - 1
            If i > 0 Then sb.Append(",")
            sb.Append(_slotEditorCommonRadiiMetric(i).ToString(Globalization.CultureInfo.InvariantCulture))
        Next
        _global.StringMap(String.Format("{0}Metric", KEY_SlotPatternEditorCR)) = sb.ToString

        sb = New System.Text.StringBuilder
        For i As Integer = 0 To _slotEditorCommonRadiiImperial.Count - 1
            If i > 0 Then sb.Append(",")
            sb.Append(_slotEditorCommonRadiiImperial(i).ToString(Globalization.CultureInfo.InvariantCulture))
        Next
        _global.StringMap(String.Format("{0}Imperial", KEY_SlotPatternEditorCR)) = sb.ToString

        'Save selected radius and snap
        If DisplayBaseUnits Then
            ' Radius and snap are stored under the current unit's keys only, written with the
            ' current culture, which matches the plain TryParse used when they are read back.
            _global.StringMap(KEY_SelectedRadiusMetric) = Radius.ToString
            _global.StringMap(KEY_SelectedSnapMetric) = Snap.ToString
        Else
            _global.StringMap(KEY_SelectedRadiusImperial) = Radius.ToString
            _global.StringMap(KEY_SelectedSnapImperial) = Snap.ToString
        End If

        'save checks
        _global.StringMap(KEY_ShowGridSaved) = SlotEditor1.ShowGrid.ToString
        ' Booleans are written as "True" or "False"; LoadShowOptions treats any stored text other
        ' than "True" as off.
        _global.StringMap(KEY_ShowHoleIDsSaved) = SlotEditor1.ShowHoleLabels.ToString
        _global.StringMap(KEY_ShowHoleSequenceSaved) = SlotEditor1.ShowSequenceLabels.ToString
        _global.StringMap(KEY_ShowScaleSaved) = SlotEditor1.ShowRatio.ToString

        _global.StringMap(KEY_SnapsEnabledSaved) = UseSnaps.ToString

        'save splitter
        _global.StringMap(KEY_SplitterPositionSaved) = ExpandableSplitter1.SplitPosition.ToString
        _global.StringMap(KEY_ExpandedSaved) = ExpandableSplitter1.Expanded.ToString

    End Sub

    'Load Pane/FORM view settings
    Private Sub LoadShowOptions()

        'Load common radii
        If _global.StringMap.ContainsKey(String.Format("{0}Metric", KEY_SlotPatternEditorCR)) = False Then
            ' Seeds the default on first use, so the map always holds both list keys afterwards.
            _global.StringMap.Add(String.Format("{0}Metric", KEY_SlotPatternEditorCR), _CRstringMetric)
        End If
        ' Any entry that fails to parse becomes 0 instead of being dropped, so the list keeps one
        ' value per comma-separated field.
        _slotEditorCommonRadiiMetric = New Generic.List(Of Double)(_global.StringMap(String.Format("{0}Metric", KEY_SlotPatternEditorCR)).Split(","c).Select(
            Function(text As String) As Double
                Dim parsed As Double = 0
                Double.TryParse(text, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, parsed)
                Return parsed
            End Function))

        If _global.StringMap.ContainsKey(String.Format("{0}Imperial", KEY_SlotPatternEditorCR)) = False Then
            _global.StringMap.Add(String.Format("{0}Imperial", KEY_SlotPatternEditorCR), _CRstringImperial)
        End If
        _slotEditorCommonRadiiImperial = New Generic.List(Of Double)(_global.StringMap(String.Format("{0}Imperial", KEY_SlotPatternEditorCR)).Split(","c).Select(
            Function(text As String) As Double
                Dim parsed As Double = 0
                Double.TryParse(text, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, parsed)
                Return parsed
            End Function))

        ' The editor starts with the metric list; the DisplayBaseUnits setter swaps lists only
        ' when the value changes.
        SlotEditor1.CommonRadii = _slotEditorCommonRadiiMetric.ToArray

        If DisplayBaseUnits Then
            If _global.StringMap.ContainsKey(KEY_SelectedRadiusMetric) = False Then
                'pick first common radii
                _global.StringMap.Add(KEY_SelectedRadiusMetric, _slotEditorCommonRadiiMetric.First.ToString)
            End If

            'Selected Radius
            Dim r As Double = Radius
            ' r starts at the current value, so stored text that fails to parse keeps Radius
            ' unchanged.
            Double.TryParse(_global.StringMap(KEY_SelectedRadiusMetric), r)
            ' Goes through the Radius setter, which moves r to the front of the common list and
            ' rebuilds the add-hole menu; both lists exist by now.
            Radius = r

            'preferred snap
            If Not _global.StringMap.ContainsKey(KEY_SelectedSnapMetric) Then _global.StringMap.Add(KEY_SelectedSnapMetric, Snap.ToString)
            r = Snap
            Double.TryParse(_global.StringMap(KEY_SelectedSnapMetric), r)
            Snap = r

        Else
            If _global.StringMap.ContainsKey(KEY_SelectedRadiusImperial) = False Then
                'pick first common radii
                _global.StringMap.Add(KEY_SelectedRadiusImperial, _slotEditorCommonRadiiImperial.First.ToString)
            End If

            'Selected Radius
            Dim r As Double = Radius
            Double.TryParse(_global.StringMap(KEY_SelectedRadiusImperial), r)
            Radius = r

            'preferred snap
            If Not _global.StringMap.ContainsKey(KEY_SelectedSnapImperial) Then _global.StringMap.Add(KEY_SelectedSnapImperial, Snap.ToString)
            r = Snap
            Double.TryParse(_global.StringMap(KEY_SelectedSnapImperial), r)
            Snap = r

        End If

        'Load Checks
        If Not _global.StringMap.ContainsKey(KEY_ShowGridSaved) Then _global.StringMap.Add(KEY_ShowGridSaved, "True")
        ' Each missing view key is added with its default, so after the first run the map holds
        ' every key that SaveShowOptions writes.
        SlotEditor1.ShowGrid = (_global.StringMap(KEY_ShowGridSaved) = "True")
        btn_show_grid.Checked = SlotEditor1.ShowGrid

        If Not _global.StringMap.ContainsKey(KEY_ShowHoleIDsSaved) Then _global.StringMap.Add(KEY_ShowHoleIDsSaved, "False")
        SlotEditor1.ShowHoleLabels = (_global.StringMap(KEY_ShowHoleIDsSaved) = "True")
        btn_view_hole_labels.Checked = SlotEditor1.ShowHoleLabels

        If Not _global.StringMap.ContainsKey(KEY_ShowHoleSequenceSaved) Then _global.StringMap.Add(KEY_ShowHoleSequenceSaved, "False")
        SlotEditor1.ShowSequenceLabels = (_global.StringMap(KEY_ShowHoleSequenceSaved) = "True")
        btn_show_sequence.Checked = SlotEditor1.ShowSequenceLabels

        If Not _global.StringMap.ContainsKey(KEY_ShowScaleSaved) Then _global.StringMap.Add(KEY_ShowScaleSaved, "False")
        SlotEditor1.ShowRatio = (_global.StringMap(KEY_ShowScaleSaved) = "True")
        btn_show_scale.Checked = SlotEditor1.ShowRatio

        If Not _global.StringMap.ContainsKey(KEY_SnapsEnabledSaved) Then _global.StringMap.Add(KEY_SnapsEnabledSaved, "False")
        ' The UseSnaps setter also updates btn_snap.Checked.
        UseSnaps = (_global.StringMap(KEY_SnapsEnabledSaved) = "True")

        If Not _global.StringMap.ContainsKey(KEY_SplitterPositionSaved) Then _global.StringMap.Add(KEY_SplitterPositionSaved, "200")
        ' Starts from the current position, so a stored value that fails to parse leaves the
        ' splitter where it is; the default stored value is 200.
        Dim s As Integer = ExpandableSplitter1.SplitPosition
        Integer.TryParse(_global.StringMap(KEY_SplitterPositionSaved), s)
        ExpandableSplitter1.SplitPosition = s

        If Not _global.StringMap.ContainsKey(KEY_ExpandedSaved) Then _global.StringMap.Add(KEY_ExpandedSaved, "True")
        ExpandableSplitter1.Expanded = (_global.StringMap(KEY_ExpandedSaved) = "True")

    End Sub

#End Region


#Region "Form - Business Logic"

    ''' <summary>
    ''' Returns the smallest non-negative integer not used as a numeric hole ID. IDs that are not
    ''' integers are ignored. For example, "0","1","3","A" give 2, and Nothing or no holes give 0.
    ''' </summary>
    Private Function FindAvailabelHoleIdentifier(ByVal holes As IEnumerable(Of UUBase.Common.Core.SlotPatternHole)) As Integer
        Dim usedIndicies As List(Of Integer) = Nothing

        If holes Is Nothing OrElse holes.Count = 0 Then Return 0

        usedIndicies = New List(Of Integer)
        For Each h As UUBase.Common.Core.SlotPatternHole In holes
            Dim i As Integer = -1
            If Integer.TryParse(h.ID, i) Then
                usedIndicies.Add(i)
            End If
        Next

        Dim nextID As Integer = 0
        While usedIndicies.Contains(nextID)
            nextID += 1
        End While
        Return nextID

    End Function

    ''' <summary>
    ''' Returns True for any non-empty name; it does not look anything up.
    ''' </summary>
    Private Function SlotNameExists(name As String) As Boolean
        Return Not String.IsNullOrEmpty(name)
    End Function

    Private Function GetUniqueSlotNameID(Optional ByVal currentID As String = "") As String
        If String.IsNullOrEmpty(currentID) Then currentID = String.Empty 'Deal with old bad data and database
        ' Every stored pattern except _originalSlotPattern, excluded by reference, supplies an Id
        ' that the new name must avoid.
        Dim allSlots = ProjectHelperFunctions.LoadAllSlotPatternsWithPreviews.Where(
            Function(t)
                Return t IsNot _originalSlotPattern
            End Function)
        ' GetUniqueName comes from the imported Strings utilities and is called on the str_Slot_
        ' resource text with the collected Ids.
        Return My.Resources.UI_Strings.str_Slot_.GetUniqueName(allSlots.Select(Function(s) s.Id).ToList, False, 0, False)

    End Function

    ''' <summary>
    ''' Move-to-front update of the current unit's list, applied once per radius. For example,
    ''' [a,b,c] with b gives [b,a,c]. With a new value d and 15 entries, the last entry is dropped
    ''' and d inserted first. Matching uses exact Double equality, and Nothing is ignored.
    ''' </summary>
    Private Sub ApplyCommonRadius(ByVal radiiToTest As Double())
        'Process common radii taking care that the list does not get too long.
        If radiiToTest Is Nothing Then Exit Sub

        For i As Integer = 0 To radiiToTest.Length - 1
            Dim threshold As Double = radiiToTest(i)

            Dim crList As Generic.List(Of Double) = If(DisplayBaseUnits, _slotEditorCommonRadiiMetric, _slotEditorCommonRadiiImperial)
            If crList.Contains(threshold) Then
                crList.Remove(threshold)
            ElseIf crList.Count > MAX_NUM_DIAMETERS - 1 Then
                crList.RemoveAt(crList.Count - 1)
            End If
            crList.Insert(0, threshold)
            ' The menu and the editor's CommonRadii are refreshed inside the loop, once per radius
            ' tested.
            AddItemsToAddHoleButton()
            SlotEditor1.CommonRadii = crList.ToArray
        Next

    End Sub

#End Region


#Region "Form - No touchy"
    Private Sub btn_open_Click(sender As Object, e As EventArgs) Handles btn_open.Click
        Dim s As String = Aegis.Common.UserPrompts.OpenFileDialogPrompt(Me, My.Resources.UI_Strings.str_Import_Slot_From_File, My.Resources.UI_Strings.str_Slot_Pattern_sltp_sltp, ProjectConstants.SlotPatternPath)
        ' Whatever LoadFromFile returns becomes the new original. When it returns Nothing, a fresh
        ' pattern with a generated name is used instead, as in the constructor.
        _originalSlotPattern = UUBase.Common.Core.SlotSaveObjectFactory.LoadFromFile(s)

        If _originalSlotPattern IsNot Nothing Then
            _slotPattern = _originalSlotPattern.Clone
        Else
            _slotPattern = New UUBase.Common.Core.SlotPattern
            _slotPattern.Id = GetUniqueSlotNameID(My.Resources.UI_Strings.str_Slot_)

        End If


        descriptionStromaTextbox.Text = _slotPattern.Description
        txtBSlotName.Text = _slotPattern.Id


        ' Rebuilds the grid object around the new pattern; the old _props wrapper is no longer
        ' shown.
        _props = New CustomSlotProperties(_slotPattern) With {.DisplayBaseUnits = DisplayBaseUnits}

        AdvPropertyGridHoles.SelectedObject = _props
        AdvPropertyGridHoles.HelpType = DevComponents.DotNetBar.ePropertyGridHelpType.Disabled

        ' Attaches the change, hole-property and hole-collection handlers to the newly loaded
        ' pattern.
        AddSlotPatternEvents()


        'Add to the slot editor
        SlotEditor1.Slot = _slotPattern

    End Sub

    Private Sub btn_show_axis_labels_CheckedChanged(sender As Object, e As EventArgs) Handles btn_show_axis_labels.CheckedChanged
        ' Wired through Handles rather than InitializeSlotProperties, and not included in the
        ' options that SaveShowOptions stores.
        SlotEditor1.ShowAxisLabels = btn_show_axis_labels.Checked

    End Sub

#End Region


End Class
