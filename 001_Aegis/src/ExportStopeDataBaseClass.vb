Imports UUBase.Common.DataStructures

''' <summary>
''' Base class for stope data exporters. GetExporter picks the concrete exporter from the file name.
''' </summary>
Public MustInherit Class ExportStopeDataBaseClass
    ''' <summary>
    ''' The rings to be exported.
    ''' </summary>
    ''' <remarks></remarks>
    Protected _rings As List(Of RingEntity)
    Private _sName As String = ""
    Public Property StopeName As String
        Get
            Return _sName
        End Get
        Set(ByVal value As String)
            _sName = value

        End Set
    End Property
    ''' <summary>
    ''' The Name of the file that the points will be exported to.
    ''' </summary>
    ''' <remarks></remarks>
    Protected _file_name As String
    ''' <summary>
    ''' The delimiter
    ''' </summary>
    ''' <remarks></remarks>
    Protected _delimiter As Char

    ''' <summary>The item's rings, written under the stope name to the file, fields split by the delimiter.</summary>
    Protected Sub New(item As IExportable, stope_name As String, file_name As String, delimiter As Char)
        _rings = item.GetRings()
        StopeName = stope_name
        _file_name = file_name
        _delimiter = delimiter
    End Sub

    Public MustOverride Sub Export(ByVal is_metric As Boolean)
    Public Shared Function GetExporter(ByVal item As IExportable, _
                                            ByVal file_name As String, _
                                            ByVal stope_name As String, ByVal blasts As ObservableCollectionWithElementPropertyChanged(Of Blast)) As ExportStopeDataBaseClass
        If item Is Nothing Then Return Nothing
        If String.IsNullOrEmpty(file_name) Then
            Return Nothing
        ElseIf file_name.EndsWith(ProjectConstants.DelimitedFileExtension, StringComparison.InvariantCultureIgnoreCase) Then
            Return New ExportStopeToCSV(item, stope_name, file_name, ";"c, blasts)
        Else
            Return Nothing
        End If

    End Function

End Class
