' Runs a dialog that builds a stope mesh by extruding a section profile along a chosen reference
' path and adds the result to the active project as a preview. Choosing a path sets a locked
' working plane at the path's start and turns on section view. The profile is either a rectangle
' built from the width, height and offset inputs or a boundary drawn in an interactive state;
' either way GenerateExtrudedMesh turns it into the mesh. Each input change removes the current
' preview mesh before a new one is built, so only one is in the project at a time. On OK the user
' names the mesh; other closes remove it, and closing or hiding gives the viewport back its camera
' and clears the state.
Imports calmeZo.UI.Controls.Dialogs
Imports calmeZo.Utilities.Strings
Imports UU_CAD
Imports UUBase.Common.Math
Imports Aegis.Extensions

Public Class ExtrudeStopeAlongReferenceLine2

    Private _viewport As CADViewportControl
    Private _camera As CADCamera

    Private _stateManager As StateManager

    ''' <summary>
    ''' The preview mesh currently in the project; it is replaced on every regeneration and kept
    ''' only if the user confirms a name.
    ''' </summary>
    Private _extrudedMesh As AegisMesh
    Private _referenceLine As CADLinearPath
    ''' <summary>
    ''' Empty first combo entry with no Tag, reselected when a chosen path is rejected so the combo
    ''' shows no selection.
    ''' </summary>
    Private _blankReferenceLineComboBoxItem As DevComponents.DotNetBar.ButtonItem

    ''' <summary>The extrude tool of the main window: the viewport's camera is kept to give it back at the end.</summary>
    Public Sub New(globalSettings As GlobalSettings, viewport As CADViewportControl, stateManager As StateManager)
        MyBase.New(globalSettings)
        InitializeComponent()
        _viewport = viewport
        _camera = viewport.Camera
        _stateManager = stateManager
        initializeReferenceLineComboBoxItems()
        ' _referenceLine is still unset here, so the inputs and OK stay disabled until a path is
        ' chosen.
        enableContent(_referenceLine IsNot Nothing)
        AddHandler Load, AddressOf ExtrudeStopeAlongReferenceLine2_Load
        AddHandler FormClosing, AddressOf ExtrudeStopeAlongReferenceLine2_FormClosed
        ' Done_Click hides the form before asking for a name, so this handler gives the viewport
        ' back before the prompt appears.
        AddHandler VisibleChanged, AddressOf ExtrudeStopeAlongReferenceLine2_Close
    End Sub

    Private Sub StopeDimensionsTextbox_Validated(sender As Object, e As System.EventArgs) Handles StopeHeightTextbox.Validated, StopeWidthTextbox.Validated
        If _extrudedMesh IsNot Nothing Then
            _global.ActiveProject.CADMeshes.Remove(_extrudedMesh)
        End If
        GenerateRectangularExtrude()
    End Sub

    Private Sub ExtrudeStopeAlongReferenceLine2_FormClosed(sender As Object, e As System.Windows.Forms.FormClosingEventArgs)
        ' After OK, saveExtrudedMesh has already kept or removed the mesh, so it is only removed
        ' here for Cancel or other closes.
        If Me.DialogResult <> System.Windows.Forms.DialogResult.OK Then
            If _extrudedMesh IsNot Nothing Then
                _global.ActiveProject.CADMeshes.Remove(_extrudedMesh)
            End If
        End If

        _viewport.WorkingPlaneLocked = False
        _viewport.SectionView = False
        _viewport.panTo(_camera, Nothing)
        _stateManager.setState(Nothing)

    End Sub


    Private Sub ExtrudeStopeAlongReferenceLine2_Close(sender As Object, e As System.EventArgs)

        If Not Me.Visible Then
            _viewport.WorkingPlaneLocked = False
            _viewport.SectionView = False
            _viewport.panTo(_camera, Nothing)
            _stateManager.setState(Nothing)
        End If

    End Sub


    ''' <summary>
    ''' Proposes a name that does not clash with any other mesh, then prompts until the user cancels
    ''' or types a unique one; cancelling the prompt drops the mesh entirely.
    ''' </summary>
    Private Sub saveExtrudedMesh()
        Dim name = _extrudedMesh.Id

        ' The preview mesh is left out so its own current Id does not count as taken.
        Dim objectNames = (From mesh As AegisMesh In _global.ActiveProject.GetAllMeshes()
                           Where mesh IsNot _extrudedMesh
                           Select mesh.Id).ToList

        Dim newName = name.GetUniqueName(objectNames, True, 1, False)

        Dim answer = DialogFactory.InputBox(My.Resources.UI_Strings.str_Name_, My.Resources.UI_Strings.str_NameWireframe, newName, False)

        If answer Is Nothing Then
            _global.ActiveProject.CADMeshes.Remove(_extrudedMesh)
        ElseIf objectNames.IsUnique(answer) Then
            _extrudedMesh.Id = answer
        Else
            MessageBox.Show(Me, String.Format(My.Resources.UI_Strings.str_wireframe_with_that_name_Already, Environment.NewLine), My.Resources.UI_Strings.str_Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            saveExtrudedMesh() 'Loops until the name is unique.
        End If
    End Sub

    Private Sub Done_Click(sender As Object, e As System.EventArgs) Handles OkButton.Click
        ' DialogResult is set first so the FormClosing handler keeps the mesh that is saved here.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()
        saveExtrudedMesh()
        Me.Close()
    End Sub

    Private Sub CancelButton2_Click(sender As Object, e As System.EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub

    Private Sub MakePreviewCrossSectionTrackbar_ValueChanged(sender As Object, e As System.EventArgs)
        _viewport.WorkingPlane = getWorkingPlaneAtPercentStopeDistance(Me.PreviewSlider.Value / 100.0)
    End Sub

    Private Sub MakePreviewCrossSectionTrackbar_Scroll(sender As Object, e As System.EventArgs) Handles PreviewSlider.ValueChanged
        ' The slider runs 0 to 100, so a value of 50 passes 0.5 and moves the working plane to
        ' that fraction along the path.
        _viewport.WorkingPlane = getWorkingPlaneAtPercentStopeDistance(Me.PreviewSlider.Value / 100.0)
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As System.EventArgs) Handles specifiedRadioButton.CheckedChanged
        'want the offset values option to ONLY disable the numeric selections and not the radio selection
        Me.DimensionsGroupBox.Enabled = Me.RectangularRadioButton.Checked

        If Me._extrudedMesh IsNot Nothing Then
            _global.ActiveProject.CADMeshes.Remove(_extrudedMesh)
        End If

        If specifiedRadioButton.Checked Then
            Me._viewport.Focus()
            ' The drawing state runs in the viewport; the slider stays off until
            ' extrudeAlongStopeStateEnded turns it back on.
            _stateManager.setState(ExtrudeAlongReferenceLineState.getInstance)
            AddHandler _stateManager.StateEnded, AddressOf extrudeAlongStopeStateEnded
            Me.PreviewSlider.Enabled = False
        Else
            _stateManager.setState(Nothing)
            GenerateRectangularExtrude()
        End If
    End Sub

    Private Sub ExtrudeStopeAlongReferenceLine2_Load(sender As Object, e As System.EventArgs)
        ' Offsets may run from -500 to 500 in steps of 0.5, in the working plane's own units.
        HorizontalOffsetDI.MaxValue = 500
        HorizontalOffsetDI.MinValue = -500
        HorizontalOffsetDI.Increment = 0.5
        VerticalOffsetDI.MaxValue = 500
        VerticalOffsetDI.MinValue = -500
        VerticalOffsetDI.Increment = 0.5

    End Sub

    Private Sub HorizontalOffsetDI_ValueChanged(sender As Object, e As System.EventArgs) Handles HorizontalOffsetDI.ValueChanged
        If _extrudedMesh IsNot Nothing Then
            _global.ActiveProject.CADMeshes.Remove(_extrudedMesh)
        End If
        GenerateRectangularExtrude()
    End Sub

    Private Sub VerticalOffsetDI_ValueChanged(sender As Object, e As System.EventArgs) Handles VerticalOffsetDI.ValueChanged
        If _extrudedMesh IsNot Nothing Then
            _global.ActiveProject.CADMeshes.Remove(_extrudedMesh)
        End If
        GenerateRectangularExtrude()
    End Sub

    Private Sub onChangeSelectedReferenceLine(sender As Object, ByVal e As System.EventArgs)
        Dim newlySelectedReferenceLine As DevComponents.DotNetBar.ButtonItem = DirectCast(DirectCast(sender, DevComponents.DotNetBar.Controls.ComboBoxEx).SelectedItem, DevComponents.DotNetBar.ButtonItem)
        ' The blank item carries no Tag, so picking it clears _referenceLine.
        _referenceLine = If(newlySelectedReferenceLine Is Nothing, Nothing, DirectCast(newlySelectedReferenceLine.Tag, AegisPath))

        ' A vertical segment is parallel to the up vector, so the working plane's cross product in
        ' getWorkingPlaneAtPercentStopeDistance would have zero length.
        If hasVerticalSegments() Then
            MessageBox.Show(My.Resources.UI_Strings.str_The_chosen_reference_line_contains, My.Resources.UI_Strings.str_Invalid_Reference_Line, MessageBoxButtons.OK, MessageBoxIcon.Error)
            _referenceLine = Nothing
            ' Setting SelectedItem in code does not raise SelectionChangeCommitted, so this
            ' handler is not entered again.
            ReferenceLineCombobox.SelectedItem = _blankReferenceLineComboBoxItem
        End If

        enableContent(_referenceLine IsNot Nothing)
        ' A new path always starts from the rectangular profile.
        RectangularRadioButton.Checked = True

        If _extrudedMesh IsNot Nothing Then
            _global.ActiveProject.CADMeshes.Remove(_extrudedMesh)
        End If

        If _referenceLine IsNot Nothing Then
            _viewport.WorkingPlane = getWorkingPlaneAtPercentStopeDistance(0.0)
            _viewport.WorkingPlaneLocked = True
            _viewport.Enabled = True
            _viewport.SectionView = True
            ' The callback sets the start plane again after the camera has been aligned.
            _viewport.alignCameraWithWorkingPlane(True, Sub() _viewport.WorkingPlane = getWorkingPlaneAtPercentStopeDistance(0.0))
        Else
            _viewport.WorkingPlane = Nothing
            _viewport.WorkingPlaneLocked = False
            _viewport.SectionView = False
            ' With no path there is nothing to extrude, so no mesh is built.
            Exit Sub
        End If

        GenerateRectangularExtrude()
    End Sub

    Private Sub initializeReferenceLineComboBoxItems()

        _blankReferenceLineComboBoxItem = New DevComponents.DotNetBar.ButtonItem With {.Text = String.Empty, .Stretch = True, .Tag = Nothing}


        ReferenceLineCombobox.Items.Add(_blankReferenceLineComboBoxItem)

        ' Only AegisPath entries are listed; each item's Tag holds the path so the selection
        ' handler can read it back.
        For Each path As AegisPath In (From p In _global.ActiveProject.CADPaths Where TypeOf p Is AegisPath)
            Dim comboBoxItem As New DevComponents.DotNetBar.ButtonItem With {.Text = path.Id, .Stretch = True, .Tag = path}
            ReferenceLineCombobox.Items.Add(comboBoxItem)

            If Object.Equals(_referenceLine, path) Then
                ReferenceLineCombobox.SelectedItem = comboBoxItem
            End If
        Next

        ' SelectionChangeCommitted fires only on user choices, not when the code sets
        ' SelectedItem.
        AddHandler ReferenceLineCombobox.SelectionChangeCommitted, AddressOf onChangeSelectedReferenceLine

    End Sub


    Private Sub enableContent(enabled As Boolean)
        GroupPanel1.Enabled = enabled
        GroupPanel3.Enabled = enabled
        OkButton.Enabled = enabled

    End Sub

    Private Function hasVerticalSegments() As Boolean
        If _referenceLine Is Nothing Then
            Return False
        End If

        Return DirectCast(_referenceLine, Geometry.PiecewiseLinearPath3).containsVerticalSegments()

    End Function

    ''' <summary>
    ''' Builds a frame at the given fraction of the path: the origin is the point there, the first
    ''' axis is the horizontal vector from up crossed with the reversed segment direction, and the
    ''' second axis is perpendicular to both, so it lies in the vertical plane across the path.
    ''' </summary>
    Private Function getWorkingPlaneAtPercentStopeDistance(ByVal distanceAlongStope As Double) As Geometry.CoordinatePlane3
        If _referenceLine Is Nothing Then
            Return Nothing
        End If

        Dim point As Geometry.Point3 = DirectCast(_referenceLine, Geometry.PiecewiseLinearPath3).getPointAt(distanceAlongStope)
        Dim direction As Geometry.Vector3 = -1.0 * DirectCast(_referenceLine, Geometry.PiecewiseLinearPath3).getSegmentAt(distanceAlongStope).Direction
        Dim normal As Geometry.Vector3 = Geometry.Vector3.Up.crossProduct(direction).norm

        Dim zaxis As Geometry.Vector3 = direction.crossProduct(normal).norm

        Return New Geometry.CoordinatePlane3(point, normal, zaxis)

    End Function

    ''' <summary>
    ''' Unhooks itself so one drawing session ends in one call; with no boundary drawn it falls back
    ''' to the rectangular option instead of building a mesh.
    ''' </summary>
    Private Sub extrudeAlongStopeStateEnded(obj As UIState)
        RemoveHandler _stateManager.StateEnded, AddressOf extrudeAlongStopeStateEnded
        Me.PreviewSlider.Enabled = True
        Me.Focus()
        If ExtrudeAlongReferenceLineState.getInstance.Boundary Is Nothing Then
            Me.RectangularRadioButton.Checked = True
            Exit Sub
        End If
        Me.GenerateExtrudedMesh(ExtrudeAlongReferenceLineState.getInstance.Boundary)
    End Sub

    ''' <summary>
    ''' Places the window so its bottom-right corner sits 20 scaled pixels up and left of the
    ''' owner's BottomRight point.
    ''' </summary>
    Public Overrides Sub Center()
        Dim OffsetX As Int32 = Convert.ToInt32(20 * GetScaleFactor())
        Dim lower = _owner.BottomRight.X - OffsetX - Me.Width

        Dim OffsetY As Int32 = Convert.ToInt32(20 * GetScaleFactor())
        Dim left = _owner.BottomRight.Y - OffsetY - Me.Height

        Location = New Point(lower, left)
    End Sub

    ''' <summary>
    ''' Compares the screen DPI with 96: at 144 DPI it gives 1.5, so Center's 20-pixel margin
    ''' becomes 30.
    ''' </summary>
    Private Function GetScaleFactor() As Single
        Using graphics As Graphics = Me.CreateGraphics()
            Return graphics.DpiX / 96.0F
        End Using
    End Function

    ''' <summary>
    ''' Generates a rectangular section profile on the working plane from the width and height
    ''' that the user inputs, shifted by the horizontal and vertical offsets, and extrudes it
    ''' along the reference line.
    ''' </summary>
    Private Sub GenerateRectangularExtrude()
        ' The corners are taken in the current working plane, which must already be set by a
        ' reference-line selection.
        Dim center As Geometry.CoordinatePlane3 = _viewport.WorkingPlane
        Dim centerX As Double = 0.0
        Dim centerY As Double = 0.0

        'The offsets used to properly translates the square with respect to the middle, using the information/coordinates given by the user
        Dim offsetX As Double = HorizontalOffsetDI.Value
        Dim offsetY As Double = VerticalOffsetDI.Value

        'We partition our square into 4 equals parts: so that each side of the square has length equal to one half the given width and height (or radiuses defining the square).
        Dim halfWidth As Double = StopeWidthTextbox.Value / 2.0
        Dim halfHeight As Double = StopeHeightTextbox.Value / 2.0

        'The points at which borders a corner within the square
        Dim left As Double = centerX - halfWidth + offsetX
        Dim right As Double = centerX + halfWidth + offsetX
        ' Example: width 4, height 6, horizontal offset 1 and vertical offset -2 give left -1,
        ' right 3, top 1 and bottom -5.
        Dim top As Double = centerY + halfHeight + offsetY
        Dim bottom As Double = centerY - halfHeight + offsetY

        'Generates four corners of the square centered at the origin (i.e. at point [0,0]).
        Dim searchPoints As Geometry.Point3() = New Geometry.Point3() {center.getPointAt(left, top), center.getPointAt(left, bottom), center.getPointAt(right, bottom), center.getPointAt(right, top), center.getPointAt(left, top)}

        GenerateExtrudedMesh(New Geometry.PiecewiseLinearPath3(searchPoints))
    End Sub

    ''' <summary>
    ''' Adds a new mesh every time it is called, so callers must first remove the previous
    ''' _extrudedMesh or copies will pile up in the project.
    ''' </summary>
    Private Sub GenerateExtrudedMesh(ByVal sectionProfile As Geometry.PiecewiseLinearPath3)
        If _referenceLine Is Nothing Then
            Exit Sub
        End If

        Dim pathSegment = DirectCast(_referenceLine, Geometry.PiecewiseLinearPath3).getSegmentAt(0.0)
        ' A plane whose normal is the first segment's direction, placed 0.00001 units back from
        ' the path's start point.
        Dim lineWithTinyBitOfWiggleRoom = New Geometry.Plane3(pathSegment.Point - 0.00001 * pathSegment.Direction, pathSegment.Direction)

        Dim projectedPoints As New List(Of Geometry.Point3)
        For Each p In sectionProfile.points
            ' Projecting onto that plane moves the profile to the start of the path, whatever
            ' slider position the plane was taken at.
            Dim projectedPoint = lineWithTinyBitOfWiggleRoom.project(p)
            projectedPoints.Add(projectedPoint)
        Next

        Dim path As New Geometry.PiecewiseLinearPath3(projectedPoints)

        Dim mesh = _viewport.extrude(DirectCast(_referenceLine, Geometry.PiecewiseLinearPath3), path)
        _extrudedMesh = New AegisMesh(mesh, Color.Violet, My.Resources.UI_Strings.str_Extruded_Mesh, _global.ActiveProject.Header.Id, AegisMesh.MeshType.StopeOutline)
        _extrudedMesh.SourceType = AegisMesh.SourceTypeEnum.Extruded
        ' Added straight to the project so it shows in the viewport as a preview before the user
        ' names it.
        _global.ActiveProject.CADMeshes.Add(_extrudedMesh)
    End Sub

    Private Sub Help_Clicked(sender As Object, e As System.ComponentModel.CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_EXTRUDE_WINDOW)
    End Sub

End Class
