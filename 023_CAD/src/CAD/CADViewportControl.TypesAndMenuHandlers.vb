' Declares the helper types nested in the viewport control and implements its file import,
' clipping-plane and context-menu actions. Import runs an Eyeshot OBJ or STL reader through the
' viewport and wraps each resulting Eyeshot mesh in a CADMesh. The clipping-plane flag
' _clippingPlaneActive is shared state: ToggleClippingPlane flips it, SetClipPlaneAsWorkingPlane
' reads it, and the MouseUp subscription made by AddClippingPlaneHandler calls
' SetClipPlaneAsWorkingPlane on every release. Context-menu handlers each delegate to a private
' method, and UpdateMenuChecks resyncs the check marks from the current action mode and
' _renderingQuality each time the menu opens. Text comparison makes every string comparison in the
' file case-insensitive, so the extension match in Import accepts ".OBJ" as well as ".obj".
Option Compare Text

Imports System.ComponentModel
Imports System.IO

Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units

Imports Eyeshot = devDept.Eyeshot
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators

Namespace UU_CAD

    Partial Public Class CADViewportControl
        Inherits UserControl
        Implements INotifyPropertyChanged, IBaseOrTargetUnit

        Public Enum ViewTypeEnum
            Top = 0                         ' Top view
            TopUpNorth = 1  ' takes the Y-axis as the top direction.
            Horizontal = 2
            Bottom = 3
            BottomUpNorth = 4    ' takes the negative Y-axis as the up direction.
            North = 5                   ' Front, taking the Z-Axis as the up direction (-Y->Y)
            South = 6                   ' Back
            East = 7                     ' Right view, taking the Z-Axis as the up direction (-X->X)
            West = 8                    ' Left
            NorthEast = 9         'Right Top, taking the Z-Axis as the up direction (-X->X -Y->Y)
            NorthWest = 10       ' left Top, taking the Z-Axis as the up direction (-Y->Y X->-X)
            SouthEast = 11    'Right Bottom, taking the Z-Axis as the up direction (Y->-Y -X->X)
            SouthWest = 12     'Left Bottom, taking the Z-Axis as the up direction (X->-X -Y->Y)
        End Enum

        ''' <summary>
        ''' The members use the values 1, 2, 4 and 8, so each one occupies its own bit. No member
        ''' has the value 0, so an uninitialized variable of this type holds no named member.
        ''' </summary>
        Public Enum CADHintWindowDisplayStatus
            Full_CAD_Integration = 1  'Default
            Partial_CAD_Integration = 2
            NoHints = 4
            External_Hints = 8
        End Enum

        Private _cancelContextMenuItemSelectedHandler As CancelContextMenuItemSelectedEventHandler

        Public Enum CADRenderingQuality
            HighQuality
            MediumQuality
            LowQuality
        End Enum

        ''' <summary>
        ''' Carries which mouse buttons were pressed when the selection changed, so handlers can
        ''' react differently to left and right clicks.
        ''' </summary>
        Public Class SelectionChangedEventArgs
            Inherits EventArgs
#Region "properties"
            Public Property MousePressed As MouseButtons
#End Region

            Public Sub New(mousePressed As MouseButtons)
                Me.MousePressed = mousePressed
            End Sub
        End Class

        Public Delegate Sub SelectionChangedEventHandler(sender As Object, e As SelectionChangedEventArgs)
        Public Delegate Sub MouseMoveEventHandler(sender As Object, e As MouseEventArgs)
        Public Delegate Sub WorkingPlaneLockStateChangedEventHandler(sender As Object, e As EventArgs)
        Public Delegate Sub CancelContextMenuItemSelectedEventHandler(sender As Object, e As EventArgs)
        Public Delegate Sub HandleCreatedEventHandler(sender As Object, e As EventArgs)
        Public Delegate Sub pointsSelectedDelegate(points As List(Of Point3))

        ''' <summary>
        ''' Wraps a caller's callback and converts Eyeshot points into Point3 values before handing
        ''' them on. The callback is invoked directly and must not be Nothing.
        ''' </summary>
        Friend NotInheritable Class PointSelectionState
            Public _pointsCallback As pointsSelectedDelegate

            Friend Sub New(pointsCallback As pointsSelectedDelegate)
                _pointsCallback = pointsCallback
            End Sub

            Friend Sub ConvertAndRaisePoints(devPoints As List(Of devDept.Geometry.Point3D))
                ' A Nothing list is passed on as Nothing rather than as an empty list, so the
                ' callback can tell that no result exists apart from an empty selection.
                If devPoints Is Nothing Then
                    _pointsCallback.Invoke(Nothing)
                    Return
                End If

                Dim points As New List(Of Point3)
                For Each devPoint As devDept.Geometry.Point3D In devPoints
                    ' Nothing entries are skipped, so the delivered list can be shorter than the
                    ' input.
                    If devPoint IsNot Nothing Then
                        points.Add(New Point3(devPoint.ToArray()))
                    End If
                Next
                _pointsCallback.Invoke(points)
            End Sub
        End Class

        Friend NotInheritable Class BoxSelectionState
            Public _pointsCallback As pointsSelectedDelegate

            Friend Sub New(pointsCallback As pointsSelectedDelegate)
                _pointsCallback = pointsCallback
            End Sub

            Friend Sub ConvertAndRaisePoints(devPoints As List(Of devDept.Geometry.Point3D))
                ' As in PointSelectionState, a Nothing input reaches the callback as Nothing
                ' instead of as an empty list.
                If devPoints Is Nothing Then
                    _pointsCallback.Invoke(Nothing)
                    Return
                End If

                Dim points As New List(Of Point3)
                For Each devPoint As devDept.Geometry.Point3D In devPoints
                    points.Add(New Point3(devPoint.ToArray()))
                Next
                _pointsCallback.Invoke(points)
            End Sub
        End Class

        ''' <summary>
        ''' Holds a flat voxel array laid out slice by slice along z, with _width and _height giving
        ''' the size of each slice.
        ''' </summary>
        Friend NotInheritable Class MarchingCubesInput
            Public _voxelData As Single()
            Public _width As Integer
            Public _height As Integer

            ''' <summary>
            ''' The Single overload only widens its arguments to Double, so both overloads look up
            ''' exactly the same cell.
            ''' </summary>
            Friend Function GetVoxel(x As Single, y As Single, z As Single) As Single
                Return GetVoxel(CDbl(x), CDbl(y), CDbl(z))
            End Function

            Friend Function GetVoxel(x As Double, y As Double, z As Double) As Single
                ' x varies fastest, then y, then z. For example, with _width 4 and _height 3, the
                ' point (1, 2, 1) maps to 1*12 + 2*4 + 1 = 21. CInt rounds to the nearest integer,
                ' with halves going to the even neighbour, so 2.5 selects cell 2 and 1.5 selects
                ' cell 2 too.
                Return _voxelData(CInt(z) * (_width * _height) + CInt(y) * _width + CInt(x))
            End Function
        End Class

#Region "properties"

#End Region

#Region "methods"

#Region "import"

        ''' <summary>
        ''' Import a 3D file and returns the imported entities.
        ''' </summary>
        ''' <param name="file_name"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Import(file_name As String) As List(Of CADMesh)

            ' Returns Nothing for a missing file. Returns Nothing as well when the extension
            ' matches neither case below, because mesh3DEntities then stays Nothing.
            If Not File.Exists(file_name) Then Return Nothing

            Dim mesh3DEntities() As Entity = Nothing

            Select Case Path.GetExtension(file_name)
                Case ".obj"

                    Dim openObj = New ReadOBJ(file_name)

                    ' The reader's Entities are only read after DoWork has run it through the
                    ' viewport.
                    CADViewport.DoWork(openObj)

                    mesh3DEntities = openObj.Entities


                Case ".stl"

                    Dim openStl = New ReadSTL(file_name)

                    CADViewport.DoWork(openStl)

                    mesh3DEntities = openStl.Entities

            End Select

            ' Returns Nothing when the reader yields no entities. When entities exist but none is
            ' a Mesh, the result is an empty list instead.
            If mesh3DEntities Is Nothing OrElse mesh3DEntities.Count = 0 Then Return Nothing

            Dim importedMeshes As New List(Of CADMesh)


            For Each importedEntity As Entity In mesh3DEntities


                ' check that imported entity is a mesh recognized by the program.
                If TypeOf importedEntity Is Eyeshot.Entities.Mesh Then

                    Dim importedMesh As Eyeshot.Entities.Mesh = CType(importedEntity, Eyeshot.Entities.Mesh)

                    ' Each wrapper keeps the mesh's own color, so imported colors carry over.
                    Dim addedMesh As New CADMesh(importedMesh, importedMesh.Color)

                    importedMeshes.Add(addedMesh)
                End If
            Next
            Return importedMeshes
        End Function
#End Region

#End Region

        Private Sub OnSelectionChanged(sender As Object, e As Workspace.SelectionChangedEventArgs)
        End Sub

#Region "Clipping Plane"

        ''' <summary>
        ''' Show or hide normal axis. Works only for elements with defined normal.
        ''' Used especially for mesh objects. It automatically computes normals if needed.
        ''' </summary>
        ''' <param name="enable"></param>
        ''' <remarks></remarks>
        Public Sub ShowNormals(enable As Boolean)
            ' Only sets the viewport flag; computing and drawing the normals is left to the
            ' viewport.
            CADViewport.ShowNormals = enable
        End Sub

        ''' <summary>
        ''' Toggle wireframe display.
        ''' </summary>
        ''' <param name="enable"></param>
        ''' <remarks></remarks>
        Public Sub ShowWireframe(enable As Boolean)
            If enable Then
                ' Full Wireframe
                Me.CADViewport.ActiveViewport.DisplayMode = displayType.Wireframe
            Else
                ' Turning wireframe off always switches to Rendered, not to whatever mode was
                ' active before.
                Me.CADViewport.ActiveViewport.DisplayMode = displayType.Rendered
            End If
        End Sub

        ''' <summary>
        ''' Turns the clipping plane of the viewport on or off.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub ToggleClippingPlane()
            With CADViewport
                ' The flag is the only record of whether the plane is being edited, so it must
                ' stay in step with the Edit and Cancel calls below.
                If Not _clippingPlaneActive Then
                    _clippingPlaneActive = True

                    ' put clipping plane at the middle of the model
                    .ClippingPlane1.Plane.Origin = (.Entities.BoxMin + .Entities.BoxMax) / 2

                    .ClippingPlane1.Capping = False

                    .ClippingPlane1.Edit()
                    ' Viewport layout is recomputed after both Edit and Cancel, so the display
                    ' follows the change in plane state.
                    CADViewport.UpdateViewportsSizeAndLocation()
                Else
                    .ClippingPlane1.Cancel()
                    CADViewport.UpdateViewportsSizeAndLocation()
                    _clippingPlaneActive = False
                End If

                ' Flexible working-plane mode follows the toggled flag, so it is on exactly while
                ' the clipping plane is active.
                CADViewport.FlexibleWorkingPlaneMode = _clippingPlaneActive
            End With
        End Sub

        Public Sub SetClipPlaneAsWorkingPlane()
            Dim cv As CADViewportWithOverlay = Nothing
            ' Does nothing while the clipping plane is inactive, so the working plane is left as
            ' it was.
            If _clippingPlaneActive Then
                cv = CADViewport
                CADViewport.workingPlane = cv.ClippingPlane1.Plane

                If cv IsNot Nothing Then
                    CADViewport.workingPlane = cv.ClippingPlane1.Plane
                End If
            End If
        End Sub

        ''' <summary>
        ''' Fires on every mouse release once subscribed, so the working plane follows the clipping
        ''' plane as the user drags it.
        ''' </summary>
        Private Sub OnViewportMouseUp(sender As Object, e As MouseEventArgs)
            SetClipPlaneAsWorkingPlane()
        End Sub

        ''' <summary>
        ''' subscribe to MouseUp event if it is not cancelled.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub AddClippingPlaneHandler()
            ' Each call adds another subscription, so calling this twice runs OnViewportMouseUp
            ' twice per release until a matching number of removals.
            AddHandler CADViewport.MouseUp, AddressOf OnViewportMouseUp
        End Sub

        ''' <summary>
        ''' Unsubscribe to MouseUp event if it is not cancelled.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub RemoveClippingPlaneHandler()
            ' Removes one subscription; when none is present, RemoveHandler has no effect.
            RemoveHandler CADViewport.MouseUp, AddressOf OnViewportMouseUp
        End Sub
#End Region

#Region "Context menu"

        Private Sub OnZoomFitClick(sender As Object, e As EventArgs)
            ZoomFitViewport()
        End Sub

        Private Sub ZoomFitViewport()
            CADViewport.ZoomFit()
            ' Invalidate queues a repaint, so the new zoom is drawn right away and not only at the
            ' next redraw.
            CADViewport.Invalidate()
        End Sub

        Private Sub OnPickColorClick(sender As Object, e As EventArgs)
            PickColor()
        End Sub

        Private Sub PickColor()
            Using colorDialog As New ColorDialog()
                ' TopColor and BottomColor receive the same chosen color; cancelling the dialog
                ' leaves both unchanged.
                If colorDialog.ShowDialog(Me) = DialogResult.OK Then
                    TopColor = colorDialog.Color
                    BottomColor = colorDialog.Color
                End If
            End Using
        End Sub

        Private Sub OnSetHighQualityClick(sender As Object, e As EventArgs)
            SetHighQuality()
        End Sub

        Private Sub SetHighQuality()
            Dim item As ToolStripMenuItem = CType(RenderingQualityMenu.DropDownItems(""), ToolStripMenuItem)
            ' The body runs only when the item is not already checked, so choosing the current
            ' quality again does nothing.
            If Not item.Checked Then
                RenderingQuality = CADRenderingQuality.HighQuality
                CType(RenderingQualityMenu.DropDownItems(""), ToolStripMenuItem).Checked = False
                CType(RenderingQualityMenu.DropDownItems(""), ToolStripMenuItem).Checked = False
                item.Checked = True
            End If
        End Sub

        Private Sub OnSetMediumQualityClick(sender As Object, e As EventArgs)
            SetMediumQuality()
        End Sub

        Private Sub SetMediumQuality()
            Dim item As ToolStripMenuItem = CType(RenderingQualityMenu.DropDownItems(""), ToolStripMenuItem)
            ' As with high quality, choosing medium again while it is checked leaves everything as
            ' it is.
            If Not item.Checked Then
                RenderingQuality = CADRenderingQuality.MediumQuality
                CType(RenderingQualityMenu.DropDownItems(""), ToolStripMenuItem).Checked = False
                CType(RenderingQualityMenu.DropDownItems(""), ToolStripMenuItem).Checked = False
                item.Checked = True
            End If
        End Sub

        Private Sub OnSetLowQualityClick(sender As Object, e As EventArgs)
            SetLowQuality()
        End Sub

        Private Sub SetLowQuality()
            Dim item As ToolStripMenuItem = CType(RenderingQualityMenu.DropDownItems(""), ToolStripMenuItem)
            ' As with the other levels, choosing low again while it is checked leaves everything
            ' as it is.
            If Not item.Checked Then
                RenderingQuality = CADRenderingQuality.LowQuality
                CType(RenderingQualityMenu.DropDownItems(""), ToolStripMenuItem).Checked = False
                CType(RenderingQualityMenu.DropDownItems(""), ToolStripMenuItem).Checked = False
                item.Checked = True
            End If
        End Sub

        Private Sub OnCopyRasterClick(sender As Object, e As EventArgs)
            CopyRasterToClipboard()
        End Sub

        Private Sub CopyRasterToClipboard()
            RasterToClipboard()
        End Sub

        Private Sub OnCancelContextMenuItemSelected(sender As Object, e As EventArgs)
            RaiseCancelContextMenuItemSelected()
        End Sub

        Private Sub RaiseCancelContextMenuItemSelected()
            ' Copying the delegate into a local first means that a handler removed between the
            ' Nothing check and the call cannot cause a null invocation.
            Dim handler As CancelContextMenuItemSelectedEventHandler = CancelContextMenuItemSelectedEvent
            If handler IsNot Nothing Then
                handler.Invoke(Me, New EventArgs())
            End If
        End Sub

        Private Sub OnContextMenuOpening(sender As Object, e As CancelEventArgs)
            ' The checks are refreshed each time the menu opens, so they reflect mode or quality
            ' changes made in code since it was last shown.
            UpdateMenuChecks()
        End Sub

        Private Sub UpdateMenuChecks()
            ' Each check is a plain comparison, so at most one of Pan and Zoom is checked and
            ' exactly one quality item matches _renderingQuality.
            PanModeMenuItem.Checked = CADViewport.ActionMode = actionType.Pan
            ZoomModeMenuItem.Checked = CADViewport.ActionMode = actionType.Zoom
            HighQualityMenuItem.Checked = _renderingQuality = CADRenderingQuality.HighQuality
            MediumQualityMenuItem.Checked = _renderingQuality = CADRenderingQuality.MediumQuality
            LowQualityMenuItem.Checked = _renderingQuality = CADRenderingQuality.LowQuality
        End Sub

#End Region

    End Class

End Namespace
