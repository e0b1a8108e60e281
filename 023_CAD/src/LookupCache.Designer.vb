Friend Class LookupCache

    Friend Shared Lookup As Dictionary(Of String, Integer)
End Class
