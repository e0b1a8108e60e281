''' <summary>
''' Converts a BlastTimingItemDP data package back into a BlastTimingItem, and clones an item by
''' packaging it and rebuilding from that package; Nothing input yields Nothing.
''' </summary>
Public Module BlastTimingItemFactory
    Public Function LoadFromDataPackage(ByVal dataPackage As BlastTimingItemDP) As BlastTimingItem
        Dim bti As BlastTimingItem = Nothing
        If dataPackage IsNot Nothing Then
            bti = BlastTimingItemDP.LoadFromDataPackage(dataPackage)
        End If
        Return bti
    End Function

    Public Function JSONClone(ByVal c As BlastTimingItem) As BlastTimingItem
        Dim cloned As BlastTimingItem = Nothing
        If c IsNot Nothing Then
            ' The clone is built from a fresh package, so it holds only what GetDataPackage
            ' captures.
            cloned = LoadFromDataPackage(BlastTimingItemDP.GetDataPackage(c))
        End If

        Return cloned
    End Function
End Module
