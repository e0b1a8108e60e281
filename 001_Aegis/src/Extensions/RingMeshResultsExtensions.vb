Namespace Extensions
  ''' <summary>
  ''' Totals over a ring's mesh results. A missing result set or list yields NaN, which keeps it
  ''' apart from the 0 that an empty list gives.
  ''' </summary>
  Friend Module RingMeshResultsExtensions

    ''' <summary>
    ''' Gets the total planned tonnage
    ''' </summary>
    ''' <param name="vlResultSet"></param>
    ''' <returns></returns>
    <Runtime.CompilerServices.Extension> Public Function TotalTonnage(vlResultSet As Aegis.RingMeshResults) As Double
      If vlResultSet Is Nothing Then Return Double.NaN
      If vlResultSet.MeshResultsList Is Nothing Then Return Double.NaN

      Dim vlTotal As Double = 0
      For Each vlResult As Aegis.MeshResults In vlResultSet.MeshResultsList
        vlTotal += vlResult.Tonnage
      Next

      Return vlTotal

    End Function

    ''' <summary>
    ''' Gets the total planned volume/size
    ''' </summary>
    ''' <param name="vlResultSet"></param>
    ''' <returns></returns>
    <Runtime.CompilerServices.Extension> Public Function TotalVolume(vlResultSet As Aegis.RingMeshResults) As Double
      If vlResultSet Is Nothing Then Return Double.NaN
      If vlResultSet.MeshResultsList Is Nothing Then Return Double.NaN

      Dim vlTotal As Double = 0
      For Each vlResult As Aegis.MeshResults In vlResultSet.MeshResultsList
        vlTotal += vlResult.Volume
      Next

      Return vlTotal

    End Function

    ''' <summary>
    ''' Gets the average density given how much tonnage is needed for each meter of the blast.
    ''' </summary>
    ''' <param name="vlResultSet"></param>
    ''' <returns></returns>
    <Runtime.CompilerServices.Extension> Public Function AverageDensity(vlResultSet As Aegis.RingMeshResults) As Double
      If vlResultSet Is Nothing Then Return Double.NaN
      If vlResultSet.MeshResultsList Is Nothing Then Return Double.NaN

      ' Tonnage per unit volume, e.g. 2700 / 1000 = 2.7. An empty list gives 0 / 0, which is NaN,
      ' and zero volume with nonzero tonnage gives infinity.
      Return vlResultSet.TotalTonnage / vlResultSet.TotalVolume

    End Function

    ''' <summary>
    ''' Gets the list of meshes
    ''' </summary>
    ''' <param name="vlResultSet"></param>
    ''' <returns></returns>
    <Runtime.CompilerServices.Extension> Public Function GetMeshes(vlResultSet As Aegis.RingMeshResults) As List(Of Aegis.AegisMesh)
      Dim vlMeshes As New List(Of Aegis.AegisMesh)
      ' Always returns a list, never Nothing, with one entry per result in list order.
      If vlResultSet Is Nothing OrElse vlResultSet.MeshResultsList Is Nothing Then Return vlMeshes
      For Each vlResult As Aegis.MeshResults In vlResultSet.MeshResultsList
        vlMeshes.Add(vlResult.VolumeMesh)
      Next
      Return vlMeshes
    End Function
  End Module
End Namespace
