Imports System.IO
Imports UUBase.Common.Core

Namespace Serialization

    ''' <summary>
    ''' The saved form of an explosive: the explosive as the database writes it (identity and
    ''' values), so that a project reads back the same explosive, its database number and GUID too.
    ''' </summary>
    Public Class ExplosiveDP

        Public Property Data As Byte()

        ''' <summary>Nothing gives Nothing.</summary>
        Public Shared Function GetDataPackage(explosive As Explosive) As ExplosiveDP
            If explosive Is Nothing Then Return Nothing
            Return New ExplosiveDP With {.Data = EntityBytes(explosive)}
        End Function

        ''' <summary>Nothing gives Nothing.</summary>
        Public Shared Function LoadFromDataPackage(dp As ExplosiveDP) As Explosive
            If dp Is Nothing Then Return Nothing
            Return ReadEntity(New Explosive(), dp.Data)
        End Function

        Friend Shared Function EntityBytes(entity As CoreEntity) As Byte()
            Using stream As New MemoryStream()
                entity.Write(stream, calmeZo.Aegis.Base.Version.MostRecent)
                Return stream.ToArray()
            End Using
        End Function

        Friend Shared Function ReadEntity(Of T As CoreEntity)(entity As T, data As Byte()) As T
            Using stream As New MemoryStream(data)
                entity.Read(stream)
            End Using
            Return entity
        End Function

    End Class

    ''' <summary>The saved form of a rock: the rock as the database writes it (identity and values).</summary>
    Public Class RockDP

        Public Property Data As Byte()

        ''' <summary>Nothing gives Nothing.</summary>
        Public Shared Function GetDataPackage(rock As Rock) As RockDP
            If rock Is Nothing Then Return Nothing
            Return New RockDP With {.Data = ExplosiveDP.EntityBytes(rock)}
        End Function

        ''' <summary>Nothing gives Nothing.</summary>
        Public Shared Function LoadFromDataPackage(dp As RockDP) As Rock
            If dp Is Nothing Then Return Nothing
            Return ExplosiveDP.ReadEntity(New Rock(), dp.Data)
        End Function

    End Class

End Namespace
