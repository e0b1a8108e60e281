' The class shows a block model ring evaluation as a two-level tree. Each evaluated feature
' becomes a top-level node with a colour swatch, and each of that feature's mesh results becomes a
' child node. Setting BlockModelEvaluation first rebuilds the node lists and then replaces the
' visible nodes. Each node selection raises SelectedItemChanged, and GetHighlightedObject maps the
' selected node back to its feature or mesh results object.
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports System.ComponentModel
Imports Aegis.BlockModelEvaluation

Public Class BlockModelEvaluationTree

#Region "Children"
    Partial Private Class FeatureNode
        Inherits Node

        Public ReadOnly Property AssociatedFeature As UUBase.Common.Core.Interfaces.ICoreEntity

        ''' <summary>The evaluated feature under its ID, marked with its evaluation colour.</summary>
        Public Sub New(feature As UUBase.Common.Core.Interfaces.ICoreEntity, color As Color)
            AssociatedFeature = feature
            ' A new bitmap is drawn for each node, so features that share a colour still get
            ' separate images.
            Me.Image = ColorSwatch(color)
            ' A null feature gives an empty label instead of throwing.
            Me.Text = If(feature Is Nothing, String.Empty, feature.ID)
        End Sub

    End Class

    Partial Private Class MeshResultsNode
        Inherits Node

        Public ReadOnly Property AssociatedMeshResults As MeshResults

        ''' <summary>The results of one mesh, under the mesh's name.</summary>
        Public Sub New(meshResults As MeshResults)
            AssociatedMeshResults = meshResults
            Me.Text = If(meshResults Is Nothing OrElse meshResults.VolumeMesh Is Nothing, String.Empty, meshResults.VolumeMesh.Id)
        End Sub

    End Class
#End Region

    ''' <summary>A 16-pixel square of the colour with a black border, the image of a node.</summary>
    Private Shared Function ColorSwatch(c As Color) As Bitmap
        Dim bmp As New Bitmap(16, 16)
        Using g = Graphics.FromImage(bmp), b As New SolidBrush(c)
            ' The square is inset by 2 pixels. A 12-pixel outline starting at 2 ends at pixel 14,
            ' so the border stays inside the 16-pixel image.
            g.FillRectangle(b, 2, 2, 12, 12)
            g.DrawRectangle(Pens.Black, 2, 2, 12, 12)
        End Using
        Return bmp
    End Function

#Region "Private members"
    Private _meshResultsNode As List(Of MeshResultsNode)
    Private _featureNodes As List(Of FeatureNode)
    Private _evaluation As BlockModelEvaluationRings
#End Region

#Region "Events"
    ''' <summary>
    ''' Event occurs when value of SelectedItem property is changed.
    ''' </summary>
    Public Event SelectedItemChanged(sender As Object, e As EventArgs)
#End Region

#Region "Public Properties"

    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>
    Public Property BlockModelEvaluation As BlockModelEvaluationRings
        Get
            Return _evaluation
        End Get
        Set(value As BlockModelEvaluationRings)
            ' The comparison is by reference. Assigning the same instance again skips the rebuild,
            ' so changes made inside that instance appear only when a different object is set.
            If _evaluation Is value Then
                Return
            End If
            
            _evaluation = value

            ' UpdateTree must run first, because UpdateTreeView reads the _featureNodes list that
            ' it builds.
            UpdateTree(_evaluation.Evaluations)
            UpdateTreeView()
        End Set
    End Property

#End Region

#Region "Private Methods"

    Private Sub UpdateTreeView()
        ' The old nodes are cleared so features from a previous evaluation don't remain beside the
        ' new ones.
        tree_assigned.Nodes.Clear()

        For Each featureNode In _featureNodes
            tree_assigned.Nodes.Add(featureNode)
        Next
    End Sub

    Private Function GetFeatureNode(entity As UUBase.Common.Core.Interfaces.ICoreEntity) As Node
        For Each featureNode In _featureNodes
            ' Features are matched by object identity, not by ID. The first match is returned, or
            ' Nothing when no node holds the entity.
            If featureNode.AssociatedFeature Is entity Then
                Return featureNode
            End If
        Next

        Return Nothing
    End Function

    Private Sub UpdateTree(evaluations As IEnumerable(Of RingMeshResults))
        _featureNodes = New List(Of FeatureNode)()
        _meshResultsNode = New List(Of MeshResultsNode)()

        For Each evaluation In evaluations
            Dim newFeature = New FeatureNode(evaluation.AssociatedItem, evaluation.Color)
            _featureNodes.Add(newFeature)

            For Each meshResult In evaluation.MeshResultsList
                ' Children are added in the order of MeshResultsList.
                Dim meshResultNode = New MeshResultsNode(meshResult)
                newFeature.Nodes.Add(meshResultNode)
            Next
        Next
    End Sub
#End Region

#Region "Public Methods"
    Public Function GetHighlightedObject() As Object
        ' A feature node is tried first. If the selection is empty or is neither node type, the
        ' function returns Nothing.
        Dim extDimNode = TryCast(tree_assigned.SelectedNode, FeatureNode)

        If extDimNode IsNot Nothing Then
            Return extDimNode.AssociatedFeature
        End If

        Dim coarseDimNode = TryCast(tree_assigned.SelectedNode, MeshResultsNode)
        If coarseDimNode IsNot Nothing Then
            Return coarseDimNode.AssociatedMeshResults
        End If

        Return Nothing
    End Function
#End Region

#Region "Events Handler"
    ''' <summary>
    ''' Is called when tree node is selected.
    ''' </summary>
    Private Sub tree_assigned_AfterNodeSelect(sender As Object, e As AdvTreeNodeEventArgs) Handles tree_assigned.AfterNodeSelect
        OnSelectedItemChanged()
    End Sub

    ''' <summary>
    ''' Raises <see cref="SelectedItemChanged"></see> event.
    ''' </summary>
    Private Sub OnSelectedItemChanged()
        ' The event carries no data, so handlers call GetHighlightedObject to find out what was
        ' selected.
        RaiseEvent SelectedItemChanged(Me, New EventArgs())
    End Sub
#End Region

End Class
