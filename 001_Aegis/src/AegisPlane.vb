Imports System.ComponentModel
Imports calmeZo.Aegis.UI.Interfaces
Imports calmeZo.Utilities
Imports Newtonsoft.Json
Imports UU_CAD
Imports UUBase.Common.Core
Imports UUBase.Extensions.DoubleExtensions

''' <summary>
''' Extend the standard CAD plane to include some Aegis 
''' specific information such as the ID and comments
''' </summary>
Partial Public Class AegisPlane
    Inherits CADPlane
    Implements IGroupable
    Implements IEquatable(Of AegisPlane)

#Region "Constructors"

    ''' <summary>
    ''' The tags list and metadata object are stored as passed, not copied, so the caller and
    ''' this plane share them. Later Load calls clear and refill that same list.
    ''' </summary>
    Public Sub New(ByVal cad_plane As CADPlane, ByVal id As String, ByVal group_name As String, ByVal comments As String, ByVal meta_data As MetaData, ByVal tags As List(Of String))
        MyBase.New()

        ' Create the base plane properties
        MyBase.Load(cad_plane)

        ' Load additional properties
        _id = id
        _group_name = group_name
        _comments = comments

        _meta_data = meta_data
        _tags = If(tags, New List(Of String))

    End Sub

    ''' <summary>
    ''' Fields are set directly rather than through the properties, so they raise no change
    ''' notifications. Update stamps are copied after MyBase.Load, so they end up as the
    ''' source's values even if that load raises Color or other notifications handled by
    ''' OnPlanePropertyChanged.
    ''' </summary>
    ''' <summary>
    ''' A new plane, shown, whose viewing rectangle has the two points as opposite corners (sides
    ''' along the plane's own axes), as the plane tools draw it.
    ''' </summary>
    Public Sub New(ByVal plane As UUBase.Common.Math.Geometry.Plane3, ByVal color As Color, ByVal id As String,
                   ByVal corner1 As UUBase.Common.Math.Geometry.Point3, ByVal corner2 As UUBase.Common.Math.Geometry.Point3)
        MyBase.New(plane, color, True, RectangleSide(plane, corner1, corner2, True), RectangleSide(plane, corner1, corner2, False),
                   UUBase.Common.Math.Geometry.Point3.midpoint(corner1, corner2), 0)
        _id = id
        _meta_data = New MetaData()
    End Sub

    ''' <summary>A new plane, shown, through the four corners of its viewing rectangle (the section view's quad).</summary>
    Public Sub New(ByVal color As Color, ByVal id As String, ByVal p1 As UUBase.Common.Math.Geometry.Point3, ByVal p2 As UUBase.Common.Math.Geometry.Point3,
                   ByVal p3 As UUBase.Common.Math.Geometry.Point3, ByVal p4 As UUBase.Common.Math.Geometry.Point3)
        Me.New(New UUBase.Common.Math.Geometry.Plane3(p1, p2, p4), color, id, p1, p3)
        CreateViewingQuadFromPoints(p1, p2, p3, p4)
    End Sub

    ''' <summary>A copy of the plane whose viewing rectangle has the two points as opposite corners.</summary>
    Public Sub New(ByVal aegis_plane As AegisPlane, ByVal corner1 As UUBase.Common.Math.Geometry.Point3, ByVal corner2 As UUBase.Common.Math.Geometry.Point3)
        Me.New(aegis_plane)
        CreateViewingQuadFromPoints(corner1, corner2)
    End Sub

    ''' <summary>The width (along the plane's u axis) or the height (along v) of the rectangle with these opposite corners.</summary>
    Private Shared Function RectangleSide(plane As UUBase.Common.Math.Geometry.Plane3, corner1 As UUBase.Common.Math.Geometry.Point3,
                                          corner2 As UUBase.Common.Math.Geometry.Point3, alongU As Boolean) As Double
        Dim frame As New UUBase.Common.Math.Geometry.CoordinatePlane3(plane)
        Dim a = frame.World3d_To_Local2d(corner1), b = frame.World3d_To_Local2d(corner2)
        Return If(alongU, System.Math.Abs(b.X - a.X), System.Math.Abs(b.Y - a.Y))
    End Function

    ''' <summary>A copy of the plane: its geometry and style, id, group, tags, comments and metadata.</summary>
    Public Sub New(ByVal aegis_plane As AegisPlane)
        MyBase.New()
        MyBase.Load(aegis_plane)
        Load(aegis_plane)
    End Sub

    Protected Overloads Sub Load(ByVal aegis_plane As AegisPlane)

        _id = aegis_plane.ID

        _group_name = aegis_plane.GroupName

        ' Refilling the existing list keeps the instance that DescriptiveTags already handed
        ' out, so anyone holding it sees the new tags.
        _tags.Clear()
        _tags.AddRange(aegis_plane.DescriptiveTags)

        _comments = aegis_plane.Comments

        'copy the metadata locally.
        Metadata.DateCreated = aegis_plane.Metadata.DateCreated
        Metadata.CreatedBy = aegis_plane.Metadata.CreatedBy

        'load the CAD plane.
        MyBase.Load(aegis_plane)

        'copy the updated metadata locally.
        Metadata.DateUpdated = aegis_plane.Metadata.DateUpdated
        Metadata.UpdatedBy = aegis_plane.Metadata.UpdatedBy

    End Sub

    ''' <summary>
    ''' Setting ID through the initializer can raise a change notification that stamps the
    ''' update fields. Both stamps are written afterwards: creation becomes now and the current
    ''' Windows user, and update is taken from this plane.
    ''' </summary>
    Public Function Clone(ByVal clone_name As String) As AegisPlane
        Dim c = New AegisPlane(Me) With {.ID = clone_name}

        'Update the cloned datapackage creation information
        c.Metadata.DateCreated = Date.UtcNow
        c.Metadata.CreatedBy = Environment.UserName

        'Grab information from the cloned plan
        c.Metadata.DateUpdated = Metadata.DateUpdated
        c.Metadata.UpdatedBy = Metadata.UpdatedBy
        Return c
    End Function


#End Region


#Region "Aegis Plane Properties"

    Private _id As String

    Public Const PI_ID As String = "ID"

    Public Property ID As String
        Get
            Return _id
        End Get
        Set(ByVal value As String)
            SetProperty(_id, value, NameOf([ID]))
        End Set
    End Property


    Private _group_name As String = String.Empty
    Public Const PI_GROUP_NAME As String = "GroupName"

    ''' <summary>
    ''' The name of the group that this plane belongs to.
    ''' </summary>
    Public Property GroupName As String Implements IGroupable.GroupName
        Get
            Return _group_name
        End Get
        Set(ByVal value As String)
            ' Ordinal, case-sensitive comparison. Nothing and an empty string count as
            ' different and do raise a notification.
            If String.Equals(value, _group_name) Then
                Exit Property
            End If

            _group_name = value
            OnPropertyChanged(PI_GROUP_NAME)
        End Set
    End Property

    Private _comments As String = String.Empty
    Public Const PI_COMMENTS As String = "Comments"

    Public Property Comments As String
        Get
            Return _comments
        End Get
        Set(ByVal value As String)
            If String.Equals(_comments, value) Then
                Exit Property
            End If
            _comments = value
            OnPropertyChanged(PI_COMMENTS)
        End Set
    End Property


    Private _tags As New List(Of String)
    Public Const PI_DESCRIPTIVE_TAGS As String = "DescriptiveTags"

    '''-------------------------------------------------------------------------------------
    ''' <summary>
    ''' Descriptive Tags.
    '''  <value> Descriptive Tags  </value>
    ''' </summary>
    '''-------------------------------------------------------------------------------------
    Public Property DescriptiveTags As List(Of String)
        Get
            Return _tags
        End Get
        Set(ByVal value As List(Of String))
            SetProperty(_tags, value, NameOf([DescriptiveTags]))
        End Set
    End Property

    Private _meta_data As MetaData
    Private _created_date As Date
    Public Const PI_CREATED_DATE As String = "CreatedDate"

    '''-------------------------------------------------------------------------------------
    ''' <summary>
    ''' Update METADATA
    ''' </summary>
    '''-------------------------------------------------------------------------------------
    Public Sub UpdateModified()
        Metadata.Update()
    End Sub

    '''-------------------------------------------------------------------------------------
    ''' <summary>
    ''' MetaData Dataset
    ''' </summary>
    '''-------------------------------------------------------------------------------------
    Public ReadOnly Property Metadata As MetaData
        Get
            ' Created lazily so Metadata never returns Nothing, even when the constructor
            ' received Nothing.
            If _meta_data Is Nothing Then
                _meta_data = New MetaData()
            End If
            Return _meta_data
        End Get
    End Property

    Public ReadOnly Property CreatedDate As Date?
        Get
            Return Metadata.DateCreated
        End Get
    End Property

    Private _created_by As String
    Public Const PI_CREATED_BY As String = "CreatedBy"

    Public ReadOnly Property CreatedBy As String
        Get
            Return Metadata.CreatedBy
        End Get
    End Property

#End Region

#Region "IEquatable"

    ''' <summary>
    ''' Metadata is not compared, so planes that differ only in who created or changed them, or
    ''' when, are equal. A clone differs by ID.
    ''' </summary>
    Public Overloads Function Equals(ByVal other As AegisPlane) As Boolean Implements IEquatable(Of AegisPlane).Equals
        If Me Is other Then Return True

        If other Is Nothing Then Return False

        If Not Plane.Equals(other.Plane) Then Return False

        If Visible <> other.Visible Then Return False

        If Color <> other.Color Then Return False

        ' Width and height are compared with 0.00001 as tolerance. Midpoint and rotation use
        ' exact Equals.
        If Not EffectivelyEquals(ViewingRectangle.Width, other.ViewingRectangle.Width, 0.00001) Then Return False
        If Not EffectivelyEquals(ViewingRectangle.Height, other.ViewingRectangle.Height, 0.00001) Then Return False

        If Not ViewingRectangle.Midpoint.Equals(other.ViewingRectangle.Midpoint) Then Return False

        If Not String.Equals(ID, other.ID) Then Return False

        If ViewingRectangle.Rotation.Equals(other.ViewingRectangle.Rotation) = False Then Return False

        ' Cheap count check before the element-by-element comparison.
        If DescriptiveTags.Count <> other.DescriptiveTags.Count Then Return False

        If Not String.Equals(GroupName, other.GroupName) Then Return False
        If Not String.Equals(Comments, other.Comments) Then Return False

        ' Order matters: tags {"a","b"} and {"b","a"} are not equal.
        If Not DescriptiveTags.SequenceEqual(other.DescriptiveTags) Then Return False


        Return True

    End Function

    Public Overloads Overrides Function Equals(obj As Object) As Boolean

        If obj Is Nothing Then Return False

        ' Runtime types must match exactly, so an instance of a derived type never equals a
        ' plain AegisPlane.
        If obj.GetType IsNot Me.GetType Then Return False

        Dim other = DirectCast(obj, AegisPlane)

        Return Me.Equals(other)
    End Function

    Public Overloads Overrides Function GetHashCode() As Integer
        Return HashCodes.CreateHashCode()
    End Function

#End Region

    ''' <summary>
    ''' All those Property Changed trigger will update Modified Metadata
    ''' </summary>
    Private Sub OnPlanePropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Handles MyBase.PropertyChanged
        ' Only these names stamp a modification. GroupName and Visible changes leave the
        ' update fields as they are.
        Select Case e.PropertyName

            Case NameOf(Color), NameOf(Comments), NameOf([ID]), "AllowEdit", NameOf(DescriptiveTags)
                UpdateModified()

            Case Else
                Exit Select
        End Select
    End Sub


End Class
