' A scene item owns a child collection that is created on first use, and it passes drawing and
' mouse events on to each item in Items.FlatList. Changes travel upward: an invalidation in the
' child collection re-raises this item's Invalidated event, and a change to Show raises
' Invalidated and then PropertyChanged. A bounding box is computed only when both Show and
' IncludeBoundingBoxInScene are true, and subclasses supply the box itself.
Imports UUBase.Rendering
Imports UUBase.Common.Math.Geometry
Imports System.ComponentModel

''' <summary>
''' Carries the cursor that a scene item requests through OnCursorChanged.
''' </summary>
Public Class CursorChangedEventArgs
    Inherits EventArgs
    Public Property RequestedCursor As Cursor
End Class

Namespace Rendering
Public Class SceneItem
    Implements INotifyPropertyChanged
#Region "---- Events ----"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub
    Public Event CursorChanged(sender As SceneItem, e As CursorChangedEventArgs)
    Public Sub OnCursorChanged(cursor As Cursor)
        RaiseEvent CursorChanged(Me, New CursorChangedEventArgs With {.RequestedCursor = cursor})
    End Sub
    '''<summary>Tells the scene that this draw item in it's current form is not valid and should be redrawn</summary>
    Public Event Invalidated(sender As SceneItem)
    Public Sub OnSceneItemInvalidated()
        RaiseEvent Invalidated(Me)
    End Sub
    ''' <summary>
    ''' The sender is ignored, so any child invalidation is reported as an invalidation of this
    ''' item.
    ''' </summary>
    Public Sub OnChildSceneItemInvalidated(sender As Object)
        OnSceneItemInvalidated()
    End Sub
#End Region
#Region "---- Private Variables ----"
    Private m_items As SceneItemCollection
#End Region
#Region "---- Properties ----"
    Public ReadOnly Property Items As SceneItemCollection
        Get
            ' The handler is hooked before SetupItems runs, so children added by an override go
            ' into a collection already wired to this item.
            If m_items Is Nothing Then
                m_items = New SceneItemCollection
                AddHandler m_items.SceneItemInvalidated, AddressOf OnChildSceneItemInvalidated
                SetupItems()
            End If
            Return m_items
        End Get
    End Property

    ''' <summary>
    ''' Runs once, on the first access of Items; the base version adds nothing.
    ''' </summary>
    Protected Overridable Sub SetupItems()
    End Sub
    Private m_show As Boolean
    ''' <summary>Whether or not to include the shape in scene calculations and draw calls.</summary>
    Public Const PI_SHOW = "Show"
    Public Property Show As Boolean
        Get
            Return m_show
        End Get
        Set(value As Boolean)
            ' Assigning the current value returns early, so no events fire.
            If value = m_show Then Exit Property
            m_show = value
            OnSceneItemInvalidated()
            OnPropertyChanged(PI_SHOW)
        End Set
    End Property
    Private m_include_base_in_scene As Boolean
    Public Const PI_INCLUDE_BOUNDING_BOX_IN_SCENE = "IncludeBoundingBoxInScene"
    Public Property IncludeBoundingBoxInScene As Boolean
        Get
            Return m_include_base_in_scene
        End Get
        Set(value As Boolean)
            ' Unlike Show, a change here raises only PropertyChanged and does not invalidate the
            ' item.
            If m_include_base_in_scene = value Then Exit Property
            m_include_base_in_scene = value
            OnPropertyChanged(PI_INCLUDE_BOUNDING_BOX_IN_SCENE)
        End Set
    End Property
#End Region
    ''' <summary>
    ''' The base item draws nothing itself, and reading Items here creates the empty collection if
    ''' it does not exist yet.
    ''' </summary>
    Public Overridable Sub Draw(g As Graphics, viewport As Viewport, viewing_plane As CoordinatePlane3, project_uses_base_units As Boolean)
        For Each item In Items.FlatList
            item.Draw(g, viewport, viewing_plane, project_uses_base_units)
        Next
    End Sub
    Public Function GetCalculatedBoundingBox(viewing_plane As CoordinatePlane3) As AxisAlignedBoundingBoxF
        ' For example, with Show True and IncludeBoundingBoxInScene False, the result is Nothing.
        If Not IncludeBoundingBoxInScene = True OrElse Not Show = True Then Return Nothing
        Return CalculateBoundingBox(viewing_plane)
    End Function
    ''' <summary>
    ''' Subclasses override this to give a real box; the base returns Nothing.
    ''' </summary>
    Protected Overridable Function CalculateBoundingBox(viewing_plane As CoordinatePlane3) As AxisAlignedBoundingBoxF
        Return Nothing
    End Function
    ''' <summary>
    ''' Each mouse handler forwards to the children in FlatList order and does nothing for the item
    ''' itself.
    ''' </summary>
    Public Overridable Sub OnMouseMove(e As MouseEventArgs, viewport As Viewport)
        For Each item In Items.FlatList
            item.OnMouseMove(e, viewport)
        Next
    End Sub
    Public Overridable Sub OnMouseDown(e As MouseEventArgs, viewport As Viewport)
        For Each item In Items.FlatList
            item.OnMouseDown(e, viewport)
        Next
    End Sub
    Public Overridable Sub OnMouseUp(e As MouseEventArgs, viewport As Viewport)
        For Each item In Items.FlatList
            item.OnMouseUp(e, viewport)
        Next
    End Sub
End Class
End Namespace
