' Splits a mesh with an ordered series of planes or rings on a background thread and reports
' progress, completion, cancellation or failure through events. The public overloads wrap the
' input as SplitMeshPlaneItem objects, and a private overload stops any earlier worker before
' starting a new one. The worker cuts every current piece by each plane in turn, turning each
' plane to match its neighbour first, then wraps each piece as a new coloured mesh. The token
' source field is shared by caller and worker, and the worker clears it when it ends, disposing it
' after a normal run.
Imports System.Threading
Imports UU_CAD
Imports calmeZo.Utilities.Colors
Imports UUBase
Imports UUBase.Common.Math.Geometry
Partial Public Class ThreadedMeshSplitter
    ''' <summary>
    ''' Never posted to here; it is only handed to event handlers, which run on the worker thread.
    ''' </summary>
    Private _context As SynchronizationContext
    Private _cancellation_token_source As CancellationTokenSource
    ''' <summary>
    ''' Current worker; a new request joins it before starting another.
    ''' </summary>
    Private _thread As Thread

    ''' <summary>A splitter whose events carry the caller's context and that stops when the token source is cancelled.</summary>
    Public Sub New(context As SynchronizationContext, cancellation_token_source As CancellationTokenSource)
        _context = context
        _cancellation_token_source = cancellation_token_source
    End Sub

#Region "Events"
    Public Event ProgressUpdated(context As SynchronizationContext, message As String, percent As Integer)
    Public Event Completed(context As SynchronizationContext, generated_meshes As List(Of AegisMesh))
    Public Event ErrorOccurred(context As SynchronizationContext, message As String, ex As Exception)
    Public Event ProcessCanceled(sender As Object, e As EventArgs)
#End Region

#Region "Splitting"


    ''' <summary>
    ''' Ring items find their neighbours through the ring itself, so plane orientation follows ring
    ''' links rather than list order.
    ''' </summary>
    Public Sub GenerateMeshes(mesh_to_split As AegisMesh, selected_rings As List(Of RingEntity))
        Dim item_list As New List(Of SplitMeshPlaneItem)
        For Each ring In selected_rings
            item_list.Add(New SplitMeshRingItem(ring))
        Next
        GenerateMeshes(mesh_to_split, item_list)
    End Sub
    ''' <summary>
    ''' Each item is named after its list index as text, so three planes become "0", "1" and "2".
    ''' </summary>
    Public Sub GenerateMeshes(mesh_to_split As AegisMesh, planes As List(Of Plane3))
        Dim item_list As New List(Of SplitMeshPlaneItem)
        For Each plane In planes
            item_list.Add(New SplitMeshPlaneItem(plane, planes.IndexOf(plane).ToString))
        Next
        GenerateMeshes(mesh_to_split, item_list)
    End Sub
    ''' <summary>
    ''' Cancels the previous source and blocks the caller in Join until the old worker exits.
    ''' ObjectDisposedException is ignored because that worker may already have disposed the source.
    ''' </summary>
    Private Sub GenerateMeshes(mesh_to_split As AegisMesh, planes As List(Of SplitMeshPlaneItem))
        Dim previous_source As CancellationTokenSource = _cancellation_token_source
        If Me._thread IsNot Nothing Then
            If previous_source IsNot Nothing Then
                Try
                    previous_source.Cancel()
                Catch ex As ObjectDisposedException
                End Try
            End If
            Me._thread.Join()
        End If
        ' The worker leaves the field as Nothing when it ends, so a later run gets a fresh source
        ' here.
        If _cancellation_token_source Is Nothing Then
            _cancellation_token_source = New CancellationTokenSource()
        End If
        _thread = New Thread(Sub() GenerateMeshes(_cancellation_token_source.Token, mesh_to_split, planes))
        _thread.IsBackground = True
        _thread.Start()
    End Sub
    Private Sub GenerateMeshes(token As System.Threading.CancellationToken, mesh_to_split As AegisMesh, planes As List(Of SplitMeshPlaneItem))
        Try
            ' Splitting works on a new AegisMesh built from the input.
            Dim mesh As New AegisMesh(mesh_to_split)
            RaiseEvent ProgressUpdated(_context, String.Format(My.Resources.UI_Strings.str_Preparing_to_split_mesh, mesh.Id), 0)
            Dim output_list As New List(Of CADMesh)
            Dim split_list As New List(Of CADMesh)
            output_list.Add(mesh)

            For Each plane_item As SplitMeshPlaneItem In planes

                ' Cancellation is checked between planes only; leaving the loop early still
                ' reaches ThrowIfCancellationRequested below, so partial pieces are never reported
                ' as complete.
                If token.IsCancellationRequested Then Exit For

                split_list = New List(Of CADMesh)

                ' Splitting progress tops out below 90: with 4 items, the third (index 2) reports
                ' CInt(2 / 4 * 90) = 45.
                RaiseEvent ProgressUpdated(_context, String.Format(My.Resources.UI_Strings.str_Splitting_on_ring, plane_item.Name), CInt((planes.IndexOf(plane_item) / planes.Count) * 90))

                ' If a next plane exists, the plane is reversed when it faces a point on that next
                ' plane. The last item instead is reversed when it does not face the previous
                ' plane. Normals therefore point the same way along the sequence.
                Dim plane As Plane3 = plane_item.Plane
                If plane_item.GetNextPlaneItem(planes) IsNot Nothing Then
                    If plane.isFacing(plane_item.GetNextPlaneItem(planes).arbitraryPoint()) Then
                        plane = plane.reversed()
                    End If
                ElseIf plane_item.GetPreviousPlaneItem(planes) IsNot Nothing Then
                    If Not plane.isFacing(plane_item.GetPreviousPlaneItem(planes).arbitraryPoint()) Then
                        plane = plane.reversed()
                    End If
                End If

                ' Every piece from earlier cuts is split again, and the results replace the
                ' working list for the next plane.
                For Each mesh_piece As CADMesh In output_list
                    split_list.AddRange(mesh_piece.SplitMesh(plane))
                Next
                output_list = New List(Of CADMesh)(split_list)
            Next


            token.ThrowIfCancellationRequested()

            RaiseEvent ProgressUpdated(_context, My.Resources.UI_Strings.str_Finalizing, 99)

            Dim i As Integer = 0
            Dim generated_meshes As New List(Of AegisMesh)
            ' Reversed before numbering, so section 0 is the last piece in split order.
            output_list.Reverse()

            Dim color_handler As New ColorWheel

            For Each op In output_list
                Dim action_name As String = String.Format(My.Resources.UI_Strings.str_section, mesh_to_split.Id, i)
                ' Every piece is shifted by the same tiny amount on each axis before being
                ' wrapped.
                Dim offset As New Vector3(0.0000001, 0.0000001, 0.0000001)
                ' Keeps the piece's own alpha and takes the RGB part from the next colour of the
                ' wheel.
                Dim new_color As System.Drawing.Color = System.Drawing.Color.FromArgb(op.Color.A, color_handler.GetNextNonStaticColor(Nothing))
                Dim new_mesh As New AegisMesh(op.translate(offset), new_color, action_name, "", AegisMesh.MeshType.Unspecified)
                new_mesh.GroupName = "GROUP_NAME"
                new_mesh.Type = AegisMesh.MeshType.NotDirectlyReferenceable
                new_mesh.closeBoundaries()
                new_mesh.Clean()
                generated_meshes.Add(new_mesh)
                i += 1
            Next

            ' Raised on the worker thread with the final list.
            RaiseEvent Completed(_context, generated_meshes)
        Catch ex As OperationCanceledException
            ' Unlike the other events, this one passes the splitter as sender instead of the
            ' context.
            RaiseEvent ProcessCanceled(Me, New EventArgs)
            Me._cancellation_token_source = Nothing
        Catch ex As Exception
            RaiseEvent ErrorOccurred(_context, ex.Message, ex)
            Me._cancellation_token_source = Nothing
        Finally
            ' Both catch blocks clear the field, so disposal here only happens after a successful
            ' run.
            If Me._cancellation_token_source IsNot Nothing Then
                Me._cancellation_token_source.Dispose()
                Me._cancellation_token_source = Nothing
            End If
        End Try
    End Sub

    Protected Partial Class SplitMeshRingItem
        Inherits SplitMeshPlaneItem
        Private _ring As RingEntity

        Public Sub New(ring As RingEntity)
            ' The ring's Id becomes the item name used in progress messages.
            MyBase.New(ring.Ring.plane, ring.Id)
            _ring = ring
        End Sub
        ''' <summary>
        ''' Ignores the list and asks the ring for its next ring, returning that ring's plane or
        ''' Nothing.
        ''' </summary>
        Public Overrides Function GetNextPlaneItem(planes_list As List(Of SplitMeshPlaneItem)) As Plane3
            Dim next_ring = _ring.GetNextRing
            If next_ring IsNot Nothing Then
                Return next_ring.Ring.plane
            Else
                Return Nothing
            End If
        End Function
        Public Overrides Function GetPreviousPlaneItem(planes_list As List(Of SplitMeshPlaneItem)) As Plane3
            Dim prev_ring = _ring.GetPreviousRing
            If prev_ring IsNot Nothing Then
                Return prev_ring.Ring.plane
            Else
                Return Nothing
            End If
        End Function
    End Class


    Partial Public Class SplitMeshPlaneItem
        Protected _plane As Plane3
        Protected _name As String

        Public Sub New(plane As Plane3, name As String)
            _plane = plane
            _name = name
        End Sub
        ''' <summary>
        ''' Returns the plane of the item after this one in the list, or Nothing when this item is
        ''' last.
        ''' </summary>
        Public Overridable Function GetNextPlaneItem(planes_list As List(Of SplitMeshPlaneItem)) As Plane3
            If Not planes_list.Last Is Me AndAlso planes_list IsNot Nothing AndAlso planes_list.Count >= 1 Then
                Dim index As Integer = planes_list.IndexOf(Me) + 1
                If index > 0 AndAlso index < planes_list.Count Then
                    Return planes_list(index).Plane
                End If
            End If
            Return Nothing
        End Function
        ''' <summary>
        ''' Returns the plane of the item before this one in the list, or Nothing when this item is
        ''' first.
        ''' </summary>
        Public Overridable Function GetPreviousPlaneItem(planes_list As List(Of SplitMeshPlaneItem)) As Plane3
            If Not planes_list.First Is Me AndAlso planes_list IsNot Nothing AndAlso planes_list.Count >= 1 Then
                Dim index As Integer = planes_list.IndexOf(Me) - 1
                If index >= 0 Then
                    Return planes_list(index).Plane
                End If
            End If
            Return Nothing
        End Function
        Public ReadOnly Property Plane As Plane3
            Get
                Return _plane
            End Get
        End Property
        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property
    End Class
#End Region

End Class
