''' <summary>
''' Groups the mesh results computed for one ring and pushes color, visibility, selection and
''' transparency down to each result's VolumeMesh. The Color and Visible setters return early when
''' the value is unchanged; otherwise they store the value and forward it to every mesh through the
''' matching SetAllMeshes method. SetSelected and SetAllMeshesTransparent keep no state of their own
''' and act only on the meshes. When MeshResultsList is Nothing, every bulk setter does nothing, but
''' Color and Visible still keep their values.
''' </summary>
Public Class RingMeshResults
    Inherits Object

#Region "Properties"

    Public Const PI_VISIBLE As String = "Visible"

    Private _Color As System.Drawing.Color
    Private _Visible As Boolean

    Public Property AssociatedItem As UUBase.Common.Core.Ring
    Public Property Color As System.Drawing.Color
        Set(value As System.Drawing.Color)
            If _Color = value Then Return
            _Color = value
            SetAllMeshesColor(_Color)
        End Set
        Get
            Return _Color
        End Get
    End Property
    Public Property MeshResultsList As List(Of MeshResults)

    Public Property Visible As Boolean
        Set(value As Boolean)
            If _Visible = value Then Return
            _Visible = value
            SetAllMeshesVisible(_Visible)
        End Set
        Get
            Return _Visible
        End Get
    End Property

#End Region 'Properties

#Region "Constructor"

    Public Sub New(ByVal associated_item As UUBase.Common.Core.Ring,
                   ByVal color As System.Drawing.Color,
                   ByVal mesh_results As List(Of MeshResults),
                   ByVal visible As Boolean)

        MyBase.New()

        Me.AssociatedItem = associated_item
        ' The list is assigned before color and visibility are applied, because the SetAllMeshes
        ' calls below read MeshResultsList and would skip the meshes if it were still Nothing.
        Me.MeshResultsList = mesh_results
        ' The backing fields are written directly rather than through the properties. The setters'
        ' equality guard would otherwise skip a default value, such as visible = False matching
        ' the field's initial False, and those meshes would never be updated.
        _Color = color
        SetAllMeshesColor(color)
        _Visible = visible
        SetAllMeshesVisible(visible)

    End Sub

#End Region 'Constructor

#Region "Methods"

    ''' <summary>
    ''' Selection is not stored here, so reading it back has to go through the meshes.
    ''' </summary>
    Public Sub SetSelected(ByVal selected As Boolean)

        If MeshResultsList IsNot Nothing Then
            For Each e In MeshResultsList
                e.VolumeMesh.Selected = selected
            Next
        End If

    End Sub

    Public Sub SetAllMeshesVisible(ByVal visible As Boolean)

        If MeshResultsList IsNot Nothing Then
            For Each e As MeshResults In MeshResultsList
                e.VolumeMesh.Visible = visible
            Next
        End If

    End Sub

    Public Sub SetAllMeshesTransparent(ByVal transparent As Boolean)

        If MeshResultsList IsNot Nothing Then
            For Each e As MeshResults In MeshResultsList
                e.VolumeMesh.SetMeshTransparency(transparent)
            Next
        End If

    End Sub

    Public Sub SetAllMeshesColor(ByVal col As Drawing.Color)

        If MeshResultsList IsNot Nothing Then
            For Each e As MeshResults In MeshResultsList
                e.VolumeMesh.Color = col
            Next
        End If

    End Sub

    ''' <summary>
    ''' With a ring and a list of three, this gives for example "R12 Color [Red] (3 mesh results)".
    ''' It falls back to the base type name when either the ring or the list is Nothing.
    ''' </summary>
    Public Overloads Overrides Function ToString() As String

        If AssociatedItem Is Nothing Then
            Return MyBase.ToString()
        Else
            If MeshResultsList IsNot Nothing Then
                Return String.Format("{0} {1} ({2} mesh results)", AssociatedItem.Id, Color.ToString, MeshResultsList.Count)
            End If
        End If

        Return MyBase.ToString()

    End Function


#End Region 'Methods

End Class
