' Holds a dialog that builds an isosurface around blast-hole or charge segments of one ring or a
' whole ring set, and shows it live as a mesh in the active project. The constructor turns the
' rings into two segment lists once, and LoadSettings fills the controls from remembered values.
' Each property setter syncs its control and calls UpdateIsosurface, which does nothing until
' Shown sets _initialized. UpdateIsosurface cancels any running generation, starts an
' IsoSurfaceSegmentMesher and receives progress, result or error posted back onto the UI context.
' OK stores the settings and keeps the mesh; any other close removes it.
Imports System.Threading
Imports System.ComponentModel
Imports System.Globalization
Imports Aegis.Extensions
Imports calmeZo.Utilities.Helpers

Imports UU_CAD
Imports CalteNor.Common.BindingComponents
Imports DevComponents.DotNetBar
Imports CalteNor.Common.Databinding
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Core

Public Class IsosurfaceRingsForm

#Region "Private Vars"
    Private _isoDistanceRemembering As String
    Private _resolutionRemembering As String
    Private _colorRRemembering As String
    Private _colorGRemembering As String
    Private _colorBRemembering As String
    Private _useChargesRemembering As String
    ''' <summary>
    ''' Non-null while a generation may be running; the Completed handler sets it to Nothing, and
    ''' UpdateIsosurface and FormClosing cancel it.
    ''' </summary>
    Private _cancelSource As CancellationTokenSource
    ''' <summary>
    ''' Set from the generator's MeshesWithErrors on completion; exportProgressBar reads it to keep
    ''' the warning shown instead of shrinking the form.
    ''' </summary>
    Private _hasInvalidMeshes As Boolean
    ''' <summary>
    ''' The latest generated mesh in the project's CADMeshes; each completion replaces it, and the
    ''' Closed handler removes it unless OK was pressed.
    ''' </summary>
    Private _isosurface As AegisMesh

    ''' <summary>
    ''' Built once in the constructor; the check for an empty list picks between these two and the
    ''' bounding box.
    ''' </summary>
    Private _ringSegments As List(Of LineSegment)
    Private _chargeSegments As List(Of LineSegment)
    Private _ringName As String
    Private _initialized As Boolean
    ''' <summary>
    ''' Reset at every UpdateIsosurface call and filled on completion; the warning label's
    ''' invalid-mesh link opens a properties form on this list.
    ''' </summary>
    Private _invalidMeshes As List(Of AegisMesh)
    ''' <summary>
    ''' True only through the ring-set constructor, so only ring-set meshes get a GroupName.
    ''' </summary>
    Private _addGroupName As Boolean
    Private _groupName As String
    ''' <summary>
    ''' Last progress text and percent posted; UpdateProgress compares against them to skip repeated
    ''' posts.
    ''' </summary>
    Private _progressText As String
    Private _progressPercent As Integer
#End Region

#Region "Constants"
    Public Const ISO_DISTANCE_PROPERTY_IDENTIFIER As String = "IsoDistance"
    Public Const RESOLUTION_PROPERTY_IDENTIFIER As String = "Resolution"
    Public Const COLOR_PROPERTY_IDENTIFIER As String = "Color"
    Public Const USECHARGES_PROPERTY_IDENTIFIER As String = "UseCharges"
#End Region

#Region "Properties"
    ''' <summary>
    ''' Set only by okButton_Click; the Closed handler reads it to decide whether the mesh stays in
    ''' the project.
    ''' </summary>
    Dim _completed As Boolean
    Dim _isoDistance As Double

    Public Property IsoDistance As Double
        Get
            Return _isoDistance
        End Get
        Set(value As Double)
            ' The equality guard keeps a re-validated but unchanged value from restarting
            ' generation.
            If _isoDistance = value Then Return
            _isoDistance = value
            isoDistanceUnitNumericDisplayTextbox.Value = _isoDistance
            UpdateIsosurface()
        End Set
    End Property

    Dim _resolution As Double

    Public Property Resolution As Double
        Get
            Return _resolution
        End Get
        Set(value As Double)
            If _resolution = value Then Return
            _resolution = value
            resolutionUnitNumericDisplayTextbox.Value = _resolution
            UpdateIsosurface()
        End Set
    End Property

    Dim _color As System.Drawing.Color

    Public Property Color As System.Drawing.Color
        Get
            Return _color
        End Get
        Set(value As System.Drawing.Color)
            ' A color change only recolors the existing mesh in place; a full generation runs only
            ' when no mesh exists yet. If setting SelectedColor raises SelectedColorChanged, the
            ' re-entered setter finds the value equal and stops.
            If _color <> value Then
                _color = value
                ColorCombobox1.SelectedColor = _color
                If _isosurface IsNot Nothing Then
                    _isosurface.Color = _color
                Else
                    UpdateIsosurface()
                End If
            End If
        End Set
    End Property

    Dim _useCharges As Boolean

    Public Property UseCharges As Boolean
        Get
            Return _useCharges
        End Get
        Set(value As Boolean)
            If _useCharges = value Then Return

            _useCharges = value
            UseChargesCheckbox.Checked = _useCharges
            UpdateIsosurface()
        End Set
    End Property

#End Region

#Region "Construction"
    ''' <summary>The iso-surface about the holes (or charges) of every ring of the ring set, grouped under the ring set's name.</summary>
    Public Sub New(globalSettings As GlobalSettings, ringSet As RingSet)
        ' A ring set uses its ID both as the title name and as the group name for the mesh.
        Me.New(globalSettings, ringSet.RingEntities.ToList(), ringSet.ID, True)
    End Sub

    ''' <summary>The iso-surface about the holes (or charges) of one ring.</summary>
    Public Sub New(globalSettings As GlobalSettings, ring As RingEntity)
        ' A single ring is wrapped in a one-item list and its mesh gets no group name.
        Me.New(globalSettings, New List(Of RingEntity) From {ring}, ring.Id, False)
    End Sub

    Private Sub New(globalSettings As GlobalSettings, rings As List(Of RingEntity), name As String, addGroupName As Boolean)
        MyBase.New(globalSettings)
        InitializeComponent()
        _ringName = name
        _groupName = name
        _addGroupName = addGroupName
        ' Rings that are null or have no Ring are skipped, and the holes of all remaining rings
        ' are flattened into one list.
        Dim holes As List(Of Hole) = rings.Where(Function(r) r IsNot Nothing AndAlso r.Ring IsNot Nothing).SelectMany(Function(r) r.Ring.Holes).ToList()
        ' Each hole gives one straight segment from collar to toe, and each charge likewise, so
        ' the charge list can be empty while holes exist.
        _ringSegments = holes.Select(Function(h) New LineSegment(h.Collar, h.Toe)).ToList()
        _chargeSegments = holes.SelectMany(Function(h) h.Charges).Select(Function(c) New LineSegment(c.collar, c.toe)).ToList()
        ' The values kept with OK, under this window's name.
        _isoDistanceRemembering = Name & "." & ISO_DISTANCE_PROPERTY_IDENTIFIER
        _resolutionRemembering = Name & "." & RESOLUTION_PROPERTY_IDENTIFIER
        _colorRRemembering = Name & "." & COLOR_PROPERTY_IDENTIFIER & ".R"
        _colorGRemembering = Name & "." & COLOR_PROPERTY_IDENTIFIER & ".G"
        _colorBRemembering = Name & "." & COLOR_PROPERTY_IDENTIFIER & ".B"
        _useChargesRemembering = Name & "." & USECHARGES_PROPERTY_IDENTIFIER
        ' Runs before Shown, so _initialized is still False and the setters' UpdateIsosurface
        ' calls return early without generating.
        LoadSettings()
        AddHandler Shown, AddressOf IsosurfaceRingsForm_Shown
        AddHandler FormClosing, AddressOf IsoSurfaceRingsForm_FormClosing
        AddHandler FormClosed, AddressOf IsosurfaceRingsForm_Closed
        AddHandler MyBase.HelpButtonClicked, AddressOf Me.HelpButtonClicked
    End Sub
#End Region

#Region "Event Handlers"
    Private Sub IsosurfaceRingsForm_Shown(sender As Object, e As EventArgs)
        ' The flag must be set before the call, otherwise UpdateIsosurface would exit at once and
        ' no first mesh would appear.
        _initialized = True
        UpdateIsosurface()
    End Sub

    Private Sub IsoSurfaceRingsForm_FormClosing(sender As Object, e As FormClosingEventArgs)
        ' Cancels a generation still running so it does not keep working after the window closes.
        If _cancelSource IsNot Nothing Then
            _cancelSource.Cancel()
        End If
    End Sub

    Private Sub okButton_Click(sender As Object, e As EventArgs) Handles okButton.Click
        ' Invariant culture keeps the stored number readable regardless of the user's decimal
        ' separator.
        _global.StringMap(_isoDistanceRemembering) = isoDistanceUnitNumericDisplayTextbox.Value.ToString(CultureInfo.InvariantCulture)
        _global.StringMap(_resolutionRemembering) = resolutionUnitNumericDisplayTextbox.Value.ToString(CultureInfo.InvariantCulture)
        _global.StringMap(_colorRRemembering) = ColorCombobox1.SelectedColor.R.ToString
        _global.StringMap(_colorGRemembering) = ColorCombobox1.SelectedColor.G.ToString
        _global.StringMap(_colorBRemembering) = ColorCombobox1.SelectedColor.B.ToString
        _global.StringMap(_useChargesRemembering) = UseCharges.ToString
        _completed = True
        Me.Close()
    End Sub

    Private Sub abortButton_Click(sender As Object, e As EventArgs) Handles abortButton.Click
        Me.Close()
    End Sub

    Private Sub IsosurfaceRingsForm_Closed(sender As Object, e As EventArgs)
        ' Abort, the close box or any close without OK removes the preview mesh, so only an
        ' accepted mesh remains in the project.
        If Not _completed AndAlso _isosurface IsNot Nothing Then
            _global.ActiveProject.CADMeshes.Remove(_isosurface)
        End If
    End Sub

    Private Sub IsoDistanceUnitNumericDisplayTextbox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles isoDistanceUnitNumericDisplayTextbox.Validated
        IsoDistance = isoDistanceUnitNumericDisplayTextbox.Value
    End Sub

    Private Sub resolutionUnitNumericDisplayTextbox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles resolutionUnitNumericDisplayTextbox.Validated
        Resolution = resolutionUnitNumericDisplayTextbox.Value
    End Sub

    Private Sub Color_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorCombobox1.SelectedColorChanged
        Color = ColorCombobox1.SelectedColor
    End Sub

    Private Sub UseChargesCheckbox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UseChargesCheckbox.CheckedChanged
        UseCharges = UseChargesCheckbox.Checked
    End Sub

    Private Sub WarningLabel_LinkClicked(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.MarkupLinkClickEventArgs) Handles WarningLabel.LinkClicked
        ' The link HRef is compared with the two topic IDs that LoadSettings formats into the
        ' warning message; any other HRef does nothing.
        Dim ID As String
        ID = e.HRef

        If ID = TopicIds.HelpTopicIds.IDH_TOPIC_WIREFRAME_ISSUES Then
            'global context help
            AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_WIREFRAME_ISSUES)
        ElseIf ID = TopicIds.HelpTopicIds.IDH_TOPIC_INVALID_MESH Then
            Dim meshForm As New MeshPropertiesForm(_global, _invalidMeshes, My.Resources.UI_Strings.str_Invalid_Meshes)
            meshForm.Show(Me)
        Else
            Exit Sub
        End If
    End Sub

#End Region

#Region "Methods"
    Private Sub LoadSettings()
        Dim red As Integer
        Dim green As Integer
        Dim blue As Integer
        Dim bindingController As RecursiveDataBindingController

        Me.Text = String.Format(My.Resources.UI_Strings.str_Isosurface, _ringName)

        ' Both boxes convert between meters and feet and round to the nearest 0.01.
        isoDistanceUnitNumericDisplayTextbox.Units = New LengthConverter(Length.Unit.Meters, Length.Unit.Feet)
        isoDistanceUnitNumericDisplayTextbox.RoundingProvider = New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.Nearest, 0.01)
        resolutionUnitNumericDisplayTextbox.Units = New LengthConverter(Length.Unit.Meters, Length.Unit.Feet)
        resolutionUnitNumericDisplayTextbox.RoundingProvider = New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.Nearest, 0.01)

        bindingController = _globalBindings.BindingProperty("")
        bindingController.add(isoDistanceUnitNumericDisplayTextbox, "", "")
        bindingController.add(resolutionUnitNumericDisplayTextbox, "", "")

        ' The last argument of each call is passed along with the key, for example 2.0 for iso
        ' distance and 1.0 for resolution.
        IsoDistance = DictionaryHelpers.RetrieveValueFromDictionary(Of Double)(_global.StringMap, _isoDistanceRemembering, 2.0R)
        Resolution = DictionaryHelpers.RetrieveValueFromDictionary(Of Double)(_global.StringMap, _resolutionRemembering, 1.0R)
        red = DictionaryHelpers.RetrieveValueFromDictionary(Of Integer)(_global.StringMap, _colorRRemembering, 165)
        green = DictionaryHelpers.RetrieveValueFromDictionary(Of Integer)(_global.StringMap, _colorGRemembering, 42)
        blue = DictionaryHelpers.RetrieveValueFromDictionary(Of Integer)(_global.StringMap, _colorBRemembering, 42)
        UseCharges = DictionaryHelpers.RetrieveValueFromDictionary(Of Boolean)(_global.StringMap, _useChargesRemembering, False)
        ColorCombobox1.SelectedColor = System.Drawing.Color.FromArgb(red, green, blue)

        ' A resolution of zero is replaced by 1.0 before any generation can read it.
        If Resolution = 0.0R Then
            Resolution = 1.0R
        End If

        ' OK stays disabled until the Completed handler enables it, so an unfinished result cannot
        ' be accepted.
        Me.okButton.Enabled = False
        WarningLabel.Message = String.Format(My.Resources.UI_Strings.str_Isosurface_may_be_inaccurate_due_to_an, TopicIds.HelpTopicIds.IDH_TOPIC_INVALID_MESH, TopicIds.HelpTopicIds.IDH_TOPIC_WIREFRAME_ISSUES)

        ' Lets pending window messages run while the form is still being prepared.
        Application.DoEvents()
    End Sub

    Private Sub UpdateIsosurface()
        'aktualisiert das Ergebnis sobald die Parameter geändert werden
        Dim boundingBox As LineSegmentsBoundingBox
        Dim resolutionValue As Double
        Dim isoDistanceValue As Double

        ' The invalid list and warning are reset even when nothing is generated afterwards.
        _invalidMeshes = New List(Of AegisMesh)
        WarningLabel.Visible = False

        If Not _initialized Then
            Exit Sub
        End If

        ' The chosen source must have segments; for example, with UseCharges set and holes without
        ' charges, an error box is shown and no generation starts.
        If Not UseCharges Then
            If _ringSegments Is Nothing OrElse Not _ringSegments.Any() Then
                MessageBox.Show(String.Format(My.Resources.UI_Strings.str_Isosurface_Error_Description, My.Resources.UI_Strings.str_Holes2.ToLower()), My.Resources.UI_Strings.str_Isosurface_Error, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
        ElseIf _chargeSegments Is Nothing OrElse Not _chargeSegments.Any() Then
            MessageBox.Show(String.Format(My.Resources.UI_Strings.str_Isosurface_Error_Description, My.Resources.UI_Strings.str_Charges2.ToLower()), My.Resources.UI_Strings.str_Isosurface_Error, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        'set progress bar
        exportProgressBar(True)
        Me.okButton.Enabled = False
        ProgressBar1.Value = 0

        ' A running generation is cancelled first, and a fresh cancel source replaces it below.
        If Me._cancelSource IsNot Nothing Then
            Me.ProgressBar1.Text = My.Resources.UI_Strings.str_Restarting
            Application.DoEvents()

            ' Abort existing isosurface generation task
            If Me._cancelSource IsNot Nothing Then
                Me._cancelSource.Cancel()
            End If
        End If

        ' The ring segments give the default box; with UseCharges, the check above has already
        ' ensured the charge list is non-empty.
        boundingBox = New LineSegmentsBoundingBox(_ringSegments)

        If UseCharges Then
            If (_chargeSegments IsNot Nothing AndAlso _chargeSegments.Count > 0) Then
                boundingBox = New LineSegmentsBoundingBox(_chargeSegments)
            End If
        End If

        ' Read from the textboxes rather than the properties, so the values match what the
        ' controls currently hold.
        resolutionValue = resolutionUnitNumericDisplayTextbox.Value
        isoDistanceValue = isoDistanceUnitNumericDisplayTextbox.Value

        ' Captured on the UI thread so the generator's callbacks can Post their work back to it.
        Dim synchronizationContext As SynchronizationContext = SynchronizationContext.Current
        Me._cancelSource = New CancellationTokenSource()
        ' The project's void meshes are copied into a list and given to the generator as its
        ' domain.
        Dim domain As IEnumerable(Of AegisMesh) = _global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Void).ToList

        Dim generator As New IsoSurfaceSegmentMesher(synchronizationContext, Me._cancelSource, domain)

        AddHandler generator.Progress, Sub(c, m, p) UpdateProgress(c, m, p)

        ' Runs on the UI context. It clears the cancel source, enables OK, removes the previous
        ' mesh if still present and colors the new one from the combo. The mesh is named from the
        ' ring name, the shown distance and a unit label chosen by DisplayBaseUnits, then added to
        ' the project.
        AddHandler generator.Completed, Sub(c, isosurface, bounding_box)
                                            c.Post(Sub()
                                                       Me._cancelSource = Nothing
                                                       Me.okButton.Enabled = True

                                                       If _isosurface IsNot Nothing AndAlso _global.ActiveProject.CADMeshes.Contains(_isosurface) Then
                                                           _global.ActiveProject.CADMeshes.Remove(_isosurface)
                                                       End If

                                                       isosurface.Color = Me.ColorCombobox1.SelectedColor

                                                       'create new isosurface
                                                       _isosurface = New AegisMesh(isosurface, String.Format(My.Resources.UI_Strings.str_isosurface1, _ringName, Me.isoDistanceUnitNumericDisplayTextbox.CurrentValue,
                                                               If(Me.isoDistanceUnitNumericDisplayTextbox.DisplayBaseUnits, My.Resources.UI_Strings.String3436, My.Resources.UI_Strings.str_ft1)), AegisMesh.MeshType.Unspecified)
                                                       If _addGroupName Then
                                                           _isosurface.GroupName = _groupName
                                                       End If
                                                       _invalidMeshes = generator.MeshesWithErrors

                                                       _hasInvalidMeshes = generator.MeshesWithErrors.Count > 0
                                                       _global.ActiveProject.CADMeshes.Add(_isosurface)

                                                       exportProgressBar(False)
                                                   End Sub, Nothing)
                                        End Sub

        ' On an out-of-memory error, focus moves to the resolution box, where the user can change
        ' the value; the progress bar is hidden and the message is shown.
        AddHandler generator.ErrorOccurred, Sub(c, m, ex)
                                                c.Post(Sub()
                                                           If TypeOf ex Is OutOfMemoryException Then
                                                               resolutionUnitNumericDisplayTextbox.Focus()
                                                           End If

                                                           exportProgressBar(False)
                                                           MessageBox.Show(m, My.Resources.UI_Strings.str_Aegis_Exception_Occurred)
                                                       End Sub, Nothing)
                                            End Sub

        ' Starts generation with the box, distance, resolution and the project's metric flag;
        ' results arrive only through the handlers above.
        generator.GenerateIsosurface(boundingBox, isoDistanceValue, resolutionValue, _global.ActiveProject.Metric)

    End Sub

    ''' <summary>
    ''' Switches the form between its DPI-scaled minimum and maximum heights; for example, a
    ''' MaximumSize height of 300 at 144 DPI gives 300 × 1.5 = 450.
    ''' </summary>
    Private Sub exportProgressBar(isVisible As Boolean)
        Dim maxHeight As Integer
        Dim minHeight As Integer

        maxHeight = Convert.ToInt32(Me.MaximumSize.Height * DpiFactor())
        minHeight = Convert.ToInt32(Me.MinimumSize.Height * DpiFactor())

        If Not isVisible Then
            ' With invalid meshes, the height is left unchanged so the warning label stays
            ' visible.
            If _hasInvalidMeshes Then
                ProgressBar1.Visible = False
                WarningLabel.Visible = True
            Else
                ProgressBar1.Visible = False
                WarningLabel.Visible = False
                Me.Height = minHeight
            End If
        Else
            ProgressBar1.Visible = True
            WarningLabel.Visible = False
            Me.Height = maxHeight
        End If

        ' Moves focus to OK after each layout change.
        Me.okButton.Select()
    End Sub

    Private Sub UpdateProgress(context As SynchronizationContext, value As String, percent As Integer)
        ' Posts only when text or percent differs from the last post; the posted code reads the
        ' fields when it runs, so it shows the latest values.
        If Not (value = _progressText And percent = _progressPercent) Then
            _progressText = value
            _progressPercent = percent
            context.Post(Sub()
                             Me.ProgressBar1.Text = _progressText
                             ' Clamps to the bar's range; for example, 130 shows as 100 and -5 as
                             ' 0.
                             Me.ProgressBar1.Value = Math.Min(100, Math.Max(0, _progressPercent))
                         End Sub, Nothing)
        Else
            Return
        End If

    End Sub

    ''' <summary>
    ''' Collects the polyline segments of the ring's holes and, when a slot exists, of the slot's
    ''' holes; returns Nothing for a missing entity or Ring.
    ''' </summary>
    Private Function GetRingSegments(ringEnt As RingEntity) As List(Of LineSegment)
        If ringEnt Is Nothing Then Return Nothing
        If ringEnt.Ring Is Nothing Then Return Nothing

        Dim feature_segments As New List(Of LineSegment)

        For Each shape As Hole In ringEnt.Ring.Holes
            feature_segments.AddRange(shape.Polyline.Segments)
        Next

        If ringEnt.Ring.Slot IsNot Nothing Then
            For Each shape As Hole In ringEnt.Ring.Slot.Holes
                feature_segments.AddRange(shape.Polyline.Segments)
            Next
        End If

        Return feature_segments
    End Function

    ''' <summary>
    ''' Gathers charge segments from every hole and slot hole through the per-hole overload,
    ''' skipping holes that return Nothing or an empty list.
    ''' </summary>
    Private Function GetChargeSegments(ringEnt As RingEntity) As List(Of LineSegment)
        If ringEnt Is Nothing Then Return Nothing
        If ringEnt.Ring Is Nothing Then Return Nothing

        Dim feature_segments As New List(Of LineSegment)
        Dim hole_segments As List(Of LineSegment)

        For Each shape As Hole In ringEnt.Ring.Holes
            hole_segments = GetChargeSegments(shape)
            If (hole_segments IsNot Nothing) AndAlso (hole_segments.Count > 0) Then
                feature_segments.AddRange(hole_segments)
            End If
        Next

        If ringEnt.Ring.Slot IsNot Nothing Then
            For Each shape As Hole In ringEnt.Ring.Slot.Holes
                hole_segments = GetChargeSegments(shape)
                If (hole_segments IsNot Nothing) AndAlso (hole_segments.Count > 0) Then
                    feature_segments.AddRange(hole_segments)
                End If
            Next
        End If

        Return feature_segments
    End Function

    ''' <summary>
    ''' Returns Nothing when the hole has no charges; otherwise it returns the polyline segments of
    ''' every charge in order.
    ''' </summary>
    Private Function GetChargeSegments(ByVal hole_entity As Hole) As List(Of LineSegment)
        If hole_entity Is Nothing Then Return Nothing
        If (hole_entity.Charges Is Nothing) OrElse (hole_entity.Charges.Count = 0) Then Return Nothing

        Dim non_ring_segments As New List(Of LineSegment)

        For Each c As Charge In hole_entity.Charges
            non_ring_segments.AddRange(c.chargePolyline.Segments)
        Next

        Return non_ring_segments
    End Function

    ''' <summary>
    ''' The factor is relative to 96 DPI; for example, 120 DPI gives 1.25.
    ''' </summary>
    Private Function DpiFactor() As Single
        Dim dpiFact As Single

        Using gfx As Drawing.Graphics = Me.CreateGraphics()
            dpiFact = gfx.DpiX / 96.0F
        End Using
        Return dpiFact
    End Function

    Private Sub HelpButtonClicked(ByVal sender As Object, ByVal e As CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_GENERATE_ISOSURFACE_WINDOW)
    End Sub
#End Region

End Class
