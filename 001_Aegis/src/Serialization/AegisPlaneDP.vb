' Converts an AegisPlane to and from a flat data package for serialization. GetDataPackage copies
' the plane's text fields and tags and hands metadata and plane geometry to MetaDataDP and
' CADPlaneDP. LoadFromDataPackage reverses this and rebuilds the AegisPlane through its
' constructor, cleaning up the tags on the way.
Imports UU_CAD
Imports UU_CAD.Serialization
Imports UUBase.Common.Core
Imports UUBase.Serialization

Namespace Serialization

Public Class AegisPlaneDP

    'Data Package Properties
    Public Property Id As String
    Public Property GroupName As String
    Public Property Comments As String
    Public Property Metadata As MetaDataDP
    Public Property CADPlane As CADPlaneDP
    Public Property DescriptiveTags As List(Of String)

    Public Shared Function GetDataPackage(cp As AegisPlane) As AegisPlaneDP
        Dim dp As New AegisPlaneDP With {
            .Id = cp.ID,
            .GroupName = cp.GroupName,
            .Comments = cp.Comments,
            .Metadata = MetaDataDP.GetDataPackage(cp.Metadata),
            .DescriptiveTags = cp.DescriptiveTags,
            .CADPlane = CADPlaneDP.GetDataPackage(CType(cp, UU_CAD.CADPlane))
            }

        Return dp
    End Function

    Public Shared Function LoadFromDataPackage(dp As AegisPlaneDP) As AegisPlane
        ' A missing package gives Nothing rather than an empty plane.
        If dp Is Nothing Then
            Return Nothing
        End If

        Dim plane As UU_CAD.CADPlane = CADPlaneDP.LoadFromDataPackage(dp.CADPlane)
        Dim Meta As MetaData = MetaDataDP.LoadFromDataPackage(dp.Metadata)
        ' If the package has no tag list, the plane gets an empty list, never Nothing.
        Dim listOfTags As New List(Of String)
        'Replace spaces in tags with underscores and drop duplicates, ignoring case.
        If dp.DescriptiveTags IsNot Nothing Then
            ' For example, tags "Top Bench", "top_bench" and "Toe" become "Top_Bench" and "Toe",
            ' keeping the first one seen of each case-insensitive match; a Nothing entry in the
            ' list throws on Replace.
            listOfTags = (From tag As String In dp.DescriptiveTags
                          Select tag.Replace(" "c, "_"c)).Distinct(StringComparer.CurrentCultureIgnoreCase).ToList()
        End If

        Dim cp As New AegisPlane(plane, dp.Id, dp.GroupName, dp.Comments, Meta, listOfTags)

        Return cp
    End Function

    Public Shared Function GetAcceptableTypeNames() As String()
        ' The single type this package reads and writes.
        Return {GetType(AegisPlane).FullName}
    End Function
End Class
End Namespace
