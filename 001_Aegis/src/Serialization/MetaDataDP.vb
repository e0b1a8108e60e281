Namespace Serialization

    ''' <summary>The saved form of <see cref="MetaData"/>.</summary>
    Public Class MetaDataDP

        ''' <summary>
        ''' The four fields are copied one for one in both directions by the two functions below, so
        ''' a field added here must be added to both.
        ''' </summary>
        Public Property DateCreated As Date?
        Public Property CreatedBy As String
        Public Property DateUpdated As Date?
        Public Property UpdatedBy As String

        ''' <summary>
        ''' A missing item gives a missing package, while loading a missing package gives fresh
        ''' metadata, so Nothing does not survive a round trip.
        ''' </summary>
        Public Shared Function GetDataPackage(item As MetaData) As MetaDataDP
            If item Is Nothing Then Return Nothing
            Return New MetaDataDP With {.DateCreated = item.DateCreated, .CreatedBy = item.CreatedBy, .DateUpdated = item.DateUpdated, .UpdatedBy = item.UpdatedBy}
        End Function

        ''' <summary>A missing package gives new metadata (made now, by the current user).</summary>
        Public Shared Function LoadFromDataPackage(dp As MetaDataDP) As MetaData
            If dp Is Nothing Then Return New MetaData()
            Return New MetaData() With {.DateCreated = dp.DateCreated, .CreatedBy = dp.CreatedBy, .DateUpdated = dp.DateUpdated, .UpdatedBy = dp.UpdatedBy}
        End Function

        Public Shared Function GetAcceptableTypeNames() As String()
            Return {GetType(MetaDataDP).FullName}
        End Function

    End Class

End Namespace
