#Region "Imports"
Imports System.ComponentModel
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.DataStructures
Imports Localization
#End Region
Namespace UU_CAD
Partial Public Class CADViewportControl
    Inherits UserControl


#Region "Fields"

    Private _workingPlaneLockStateChanged As WorkingPlaneLockStateChangedEventHandler

#End Region

    ''' <summary>
    ''' A viewportot frissítő eseménykezelő (ha a bejegyzések változnak)
    ''' </summary>
    ''' <param name="sender">Eseményargumentum: azt írja le, hogy miben változott meg a bejegyzés</param>
    ''' <param name="e">Eseményargumentum: ez utal a változási adatok közül arra, hogy konkrétan mikre vonatkozóan történt módosítás</param>
    Private Sub OnEntitiesChanged(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        'If the data collection gets fewer items
        If e.OldItems IsNot Nothing Then
            ' Each removed entity is taken out of the scene before it is disposed.
            For Each CADEntity As CADEntity In e.OldItems
                _invalidatedEntities.Remove(CADEntity)
                CADViewport.Entities.Remove(CADEntity.BlockReference)
                CADEntity.disposeDevDeptEntity(CADViewport)
            Next
        End If

        'If the data collection gets some items
        If e.NewItems IsNot Nothing Then

            For Each CADEntity As CADEntity In e.NewItems
                ' Invalidated is cleared when an entity is added. Later property changes put it
                ' back into _invalidatedEntities only if it has been invalidated again.
                CADEntity.Invalidated = False
                ' Both branches add the entity. In section view, the section is applied after the
                ' entity is already in the scene.
                If GetSectionViewEnabled() Then
                    CADViewport.Entities.Add(CADEntity.devDeptEntity(CADViewport))
                    CADEntity.ApplySection(CADViewport)
                Else
                    CADViewport.Entities.Add(CADEntity.devDeptEntity(CADViewport))
                End If
            Next


            'If the Overlay container was empty and now it is filled with one or more elements: that probably means, the first Overlay generation
            If e.NewItems.Count = _cadEntityCollection.Count And _meshes.Count = 0 Then
                ZoomFit()
            End If
        End If

        CADViewport.Invalidate()

    End Sub

    ''' <summary>
    ''' A reset walks _cadEntityCollection as it is when the event is raised. _invalidatedEntities is
    ''' not cleared here.
    ''' </summary>
    Private Sub OnEntitiesReset(sender As Object, e As EventArgs)
        For Each CADEntity As CADEntity In _cadEntityCollection
            CADViewport.Entities.Remove(CADEntity.BlockReference)
            CADEntity.disposeDevDeptEntity(CADViewport)
        Next
        CADViewport.Invalidate()
    End Sub

    Private Sub OnEntityElementPropertyChanged(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of CADEntity).ElementPropertyChangedEventArgs)

        ' Changes to any other property name are ignored.
        If e.PropertyName = Features.StringLookup.sn(200) Then
            _regenPending = True
            CADViewport.Invalidate()
        ElseIf e.PropertyName = Features.StringLookup.sn(188) Then
            'Update only if the element was "invalidated"
            If e.Element.Invalidated Then
                _invalidatedEntities.Add(e.Element)
                CADViewport.Invalidate()
            End If
        End If

    End Sub


    ''' <summary>
    ''' A kontextus menü "Szín beállítása" pontjának illesztése forráskód elemekhez
    ''' </summary>
    ''' <returns>Visszatérési érték: A "Szín beállítása" kontextus menüpont</returns>
    Public ReadOnly Property ChangeColorContextItem As ToolStripMenuItem
        Get
            ' Returns Nothing when there is no context menu or no item's text matches.
            Dim changeColorItem As ToolStripMenuItem = Nothing

            If Me._contextMenu IsNot Nothing Then
                For Each element As ToolStripMenuItem In _contextMenu.Items
                    If String.Equals(element.Text, Features.StringLookup.sn(364)) Then
                        changeColorItem = element
                        Exit For
                    End If
                Next
            End If
            Return changeColorItem
        End Get
    End Property

    ''' <summary>
    ''' A "Mérés megszakítása" kontextus menüpont láthatósága
    ''' </summary>
    ''' <returns>Visszatérési érték: igaz, ha a menüpont látható</returns>
    Public Property CancelContextMenuItemVisible As Boolean
        Get
            Return _cancelContextMenuItem.Visible
        End Get
        Set(value As Boolean)
            _cancelContextMenuItem.Visible = value
        End Set
    End Property


#Region "ViewportProperties"

    ''' <summary>
    ''' A kurzor értékéhez kapcsolódó annotáció (viewport alsó menüsávjában jelenik meg)
    ''' </summary>
    ''' <returns>Visszatérési érték: A kurzorhoz tartozó annotáció, ahogy a viewport alsó menüsávjában megjelenik</returns>
    Public Property CursorAnnotation As String
        Get
            Return CADViewport.CursorAnnotation
        End Get
        Set(value As String)
            CADViewport.CursorAnnotation = value
        End Set
    End Property
    ''' <summary>
    ''' A munkasíkot rögzített állapotba helyezi, vagy onnan eltávolítja.
    ''' </summary>
    ''' <returns>Visszatérési érték: Hamis, ha a munkasík nincs rögzítve, igaz, ha rögzítve (van)</returns>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <Browsable(False)>
    Public Property WorkingPlaneLocked As Boolean
        Get
            Return _workingPlaneLocked
        End Get
        Set(ByVal value As Boolean)

            If _workingPlaneLocked = value Then Exit Property
            _workingPlaneLocked = value

            ' Unlocking turns off measuring and section view before the triad and bounding box are
            ' removed. Turning section view off puts the meshes back into the scene and removes
            ' the sections from the entities.
            If Not _workingPlaneLocked Then
                Me.Measuring = False
                Me._sectionViewButton.Visible = False
                Me._measureButton.Visible = False
                Me.SectionView = False
                CADViewport.Entities.Remove(_blockReference)
                If _workingPlaneEntity IsNot Nothing Then
                    CADViewport.Entities.Remove(_workingPlaneEntity)
                End If
                _workingPlaneEntity = Nothing

                UpdateWorkingPlane()

            Else
                ' Enabling working plane locking
                Me._sectionViewButton.Visible = True
                Me._measureButton.Visible = True

                Me._measureMenuItem.Enabled = True
                'Code needed by mouse wheel zooming
                getRotationOriginFromBoundingBox()

                If GetSectionViewEnabled() Then
                    RebuildSections()
                    RefreshWorkingPlaneEntity()
                End If
            End If


            Me.CADViewport.Invalidate()
            ' The handler is copied to a local first, so an unsubscribe between the Nothing check
            ' and Invoke cannot leave a null delegate. The event fires only on a real change,
            ' because of the guard above.
            Dim handler As WorkingPlaneLockStateChangedEventHandler = WorkingPlaneLockStateChangedEvent
            If handler IsNot Nothing Then
                handler.Invoke(Me, New EventArgs())
            End If

        End Set
    End Property

    ''' <summary>
    ''' SectionView and the other callers read and write _sectionViewEnabled only through these two
    ''' accessors.
    ''' </summary>
    Private Function GetSectionViewEnabled() As Boolean
        Return _sectionViewEnabled
    End Function

    Private Sub SetSectionViewEnabled(value As Boolean)
        _sectionViewEnabled = value
    End Sub

    ''' <summary>
    ''' Metsző nézet beállítása (az objektumok külső felszíne rajzolható)
    ''' </summary>
    ''' <value>true - Metsző nézet engedélyezése; false - Metsző nézet visszavonása</value>
    ''' <returns>Visszatérési érték: true, ha a metsző nézet engedélyezve van; false, ha nincs.</returns>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <Browsable(False)>
    Public Property SectionView As Boolean
        Get
            Return GetSectionViewEnabled()
        End Get
        Set(value As Boolean)
            ' Setting the current value again changes nothing, and it also skips
            ' AdjustNearAndFarPlanes.
            If GetSectionViewEnabled() = value Then Exit Property
            SetSectionViewEnabled(value)

            Dim button As devDept.Eyeshot.ToolBarButton
            For Each button In Me.CADViewport.ActiveViewport.ToolBar.Buttons
                If button.Name = Resources2.str_Section_View Then
                    button.Pushed = value
                End If
            Next

            If GetSectionViewEnabled() Then
                Dim mesh As CADMesh
                getRotationOriginFromBoundingBox()
                ' While section view is on, the mesh block references are taken out of the scene.
                ' They are added again through devDeptEntity when section view is turned off.
                For Each mesh In _meshes
                    CADViewport.Entities.Remove(mesh.BlockReference)
                Next

                ' Sections are rebuilt here only when the plane is locked. The lock setter does
                ' the same rebuild when section view is already on, so the order of the two
                ' switches does not matter.
                If WorkingPlaneLocked Then
                    RefreshWorkingPlaneEntity()
                    RebuildSections()
                End If

                If _workingPlaneEntity IsNot Nothing Then
                    CADViewport.Entities.Remove(_workingPlaneEntity)
                End If

                Dim cadEntity As CADEntity
                For Each cadEntity In _cadEntityCollection
                    cadEntity.ApplySection(CADViewport)
                Next

            Else
                If _workingPlaneLocked Then
                    RefreshWorkingPlaneEntity()
                End If
                ' Remove triad block reference
                CADViewport.Entities.Remove(_blockReference)
                'Visszamegy az eredeti kép
                With CADViewport

                    Dim mesh As CADMesh
                    For Each mesh In _meshes
                        .Entities.Add(mesh.devDeptEntity(CADViewport))
                    Next

                    Dim cadEntity As CADEntity
                    For Each cadEntity In _cadEntityCollection
                        cadEntity.unSection(CADViewport)
                    Next

                End With

            End If

            ' This runs after every real switch, because meshes were removed from or added to the
            ' scene above.
            CADViewport.AdjustNearAndFarPlanes()

        End Set
    End Property


    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <Browsable(False)>
    Public Property WorkingPlane As CoordinatePlane3
        Get
            ' Each read builds a new plane, so changing the result does not move the viewport's
            ' plane.
            Return New CoordinatePlane3(
                New Point3(CADViewport.workingPlane.Origin.ToArray()),
                New Vector3(CADViewport.workingPlane.AxisX.ToArray()),
                New Vector3(CADViewport.workingPlane.AxisY.ToArray()))
        End Get
        Set
            ' A Nothing value is ignored: the plane stays as it is and nothing is redrawn.
            If value Is Nothing Then
                Return
            End If

            ' The U vector becomes the plane's X axis and the V vector its Y axis.
            Dim pViewportWorkingPlane = New devDept.Geometry.Plane(
                New devDept.Geometry.Point3D(value.Origin.ToDoubles),
                New devDept.Geometry.Vector3D(value.UVector.ToDoubles()),
                New devDept.Geometry.Vector3D(value.VVector.ToDoubles()))

            CADViewport.workingPlane = pViewportWorkingPlane


            If Me._blockReference IsNot Nothing Then
                CADViewport.Entities.Remove(_blockReference)
            End If

            ' With section view on, every overlay entity gets its section again against the new
            ' plane. If the plane is only locked, the sections and the triad are rebuilt. If
            ' neither is on, the triad is only removed.
            If GetSectionViewEnabled() Then
                CADViewport.Entities.Remove(_blockReference)
                RebuildSections()

                For Each c As CADEntity In _cadEntityCollection
                    c.ApplySection(CADViewport)
                Next

            ElseIf WorkingPlaneLocked Then

                ' Remove triad block reference and rebuild
                CADViewport.Entities.Remove(_blockReference)
                RebuildSections()
                RefreshWorkingPlaneEntity()

            End If

            CADViewport.Invalidate()

        End Set

    End Property

    ''' <summary>
    ''' Milyen mérési mód van engedélyezve
    ''' </summary>
    ''' <value>Érték: igaz - mérési mód engedélyezése; hamis - mérési mód visszavonása</value>
    ''' <returns>Visszatérési érték: hamis, ha nincs bekapcsolva mérési mód, igaz, ha van bekapcsolva mérési mód</returns>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <Browsable(False)>
    Public Property Measuring As Boolean
        Get
            Return CADViewport.Measuring
        End Get

        Set(ByVal value As Boolean)

            If value = Me.CADViewport.Measuring Then Exit Property

            'Change the mode of the measuring state
            Me.CADViewport.Measuring = value
            'Change the measure menu item state
            Me._measureMenuItem.Checked = value
            Me.CADViewport.Measuring = value
            'Change the measure button state
            Dim button As devDept.Eyeshot.ToolBarButton
            ' The loop stops at the first Measure button. The Section View loop above updates
            ' every button whose name matches.
            For Each button In Me.CADViewport.ActiveViewport.ToolBar.Buttons
                If button.Name = Resources2.str_Measure Then
                    button.Pushed = value
                    Exit For
                End If
            Next

            ' If measuring mode is enabled
            If value Then
                'Disable the pan and rotate button state in the toolbar
                Dim navigationButton As devDept.Eyeshot.ToolBarButton
                For Each navigationButton In Me.CADViewport.ActiveViewport.ToolBar.Buttons
                    If navigationButton.Name = Resources2.str_Pan Or navigationButton.Name = Resources2.str_Rotate Then
                        navigationButton.Pushed = False
                    End If
                Next

                ' Pan and Rotate are released and the action mode is cleared, so no navigation
                ' mode stays active while measuring.
                Me.CADViewport.ActionMode = actionType.None
            Else
                'Restore the selection mode
                Me.SelectionMode = _selectionModeEnabled
            End If

            _isMeasuring = value

            ' The context menu is detached while measuring and reattached when measuring ends.
            Me.CADViewport.ContextMenuStrip = If(value, Nothing, Me._contextMenu)

        End Set
    End Property


    ''' <summary>
    ''' A kurzorpozíció a nézettérben
    ''' </summary>
    ''' <returns>
    ''' A kurzor pozíciója (Point3 formátumban)
    ''' </returns>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property CursorPosition As Point3
        Get
            Return _cursorPoint
        End Get
    End Property


#End Region

#Region "InteractionProperties"

    ''' <summary>
    ''' A Viewport belsejében a forgatás céljaként megadott koordináta/pont
    ''' </summary>
    Public Property RotationOrigin As Point3
        Get
            ' A new point is returned on each read, so changing it does not change the origin.
            Return New Point3(_planeOrigin.ToArray())
        End Get
        Set
            Me._planeOrigin = New Point3D(value.ToDoubles())
            ' The working plane follows the rotation origin only while it is unlocked. While it is
            ' locked, only the stored origin changes.
            If Not _workingPlaneLocked Then
                UpdateWorkingPlane()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nézetbeállítások (kamerabeállítások) az éppen aktuális viewportra.
    ''' </summary>
    ''' <returns>Visszatérési érték: [get] A CADViewport aktuális kamerája vagy [set] a megadott kamera</returns>
    Public Property Camera() As CADCamera
        Get
            Return New CADCamera(Me.CADViewport.ActiveViewport.Camera)
        End Get
        Set
            ' A new Eyeshot camera is built from the given camera's target, distance, rotation,
            ' projection, focal length and zoom. A Nothing value throws.
            Me.CADViewport.ActiveViewport.Camera = New devDept.Eyeshot.Camera(Value.GetCamera().Target, Value.GetCamera().Distance, Value.GetCamera().Rotation, Value.GetCamera().ProjectionMode, Value.GetCamera().FocalLength, Value.GetCamera().ZoomFactor)
            Me.CADViewport.Invalidate()
        End Set
    End Property


#End Region

End Class

End Namespace
