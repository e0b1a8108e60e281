' Presents one AegisMesh for editing in a property view: the constructor snapshots the mesh and
' copies its values into backing fields, and the editable properties write each change straight
' through to the live mesh and raise PropertyChanged. The snapshot taken at construction is what
' Revert restores and what MeshHasChanged compares against. The read-only properties are filled
' once in the constructor and are not refreshed when the mesh changes later. Report-style changes
' are held in MeshReportStyle until ApplyUnappliedChanges assigns it to the mesh.
Imports System.ComponentModel
Imports Aegis.Mesh
Imports UUBase
Imports UUBase.Common.ObjectStyles
Imports UUBase.DataOperations
Imports UUBase.Meshing

Public Class WireframePropertiesViewModel
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Live mesh that the setters, Revert and ApplyUnappliedChanges write to; it is assigned last
    ''' in the constructor.
    ''' </summary>
    Private _mesh As AegisMesh
    ''' <summary>
    ''' Snapshot built in the constructor before any edit; Revert copies from it and MeshHasChanged
    ''' compares the live mesh with it.
    ''' </summary>
    Private _originalState As AegisMesh

    ''' <summary>The view of one mesh; the mesh's state now is what Revert goes back to.</summary>
    Public Sub New(mesh As AegisMesh, isProjectMetric As Boolean)
        ' The tag list is copied with ToList, so later edits to the live mesh's tags do not reach
        ' the snapshot.
        _originalState = New AegisMesh(mesh, mesh.Color, mesh.Id, mesh.SourceFile, mesh.Type) With {.Visible = mesh.Visible, .ReportStyle = mesh.ReportStyle, .DescriptiveTags = mesh.DescriptiveTags.ToList()}
        _meshName = mesh.Id
        _visible = mesh.Visible
        _isTransparent = mesh.IsTransparent
        _designColor = mesh.Color
        _meshClassification = mesh.Type
        _MeshReportStyle = mesh.ReportStyle
        _IsProjectMetric = isProjectMetric
        _Volume = mesh.Volume
        ' Volume is stored as read, and only the text is converted; for example, a volume of 2 in
        ' a non-metric project gives 2 × 35.3146667 = 70.6293334, shown as "70.629 ft³" by the
        ' 0.### format.
        _VolumeString = String.Format("{0:0.###} {1}", If(isProjectMetric, _Volume, _Volume * 35.3146667), If(isProjectMetric, "m³", "ft³"))
        _ImportDate = mesh.ImportDate.ToString()
        _SourceFile = mesh.SourceFile
        _PointCount = mesh.PointCount.ToString()
        _TriangleCount = mesh.TriangleCount.ToString()
        Dim box = mesh.BoundingBox
        ' With no bounding box, all six min and max values keep their default of 0.
        If box IsNot Nothing Then
            _XMin = box.Item1.X : _YMin = box.Item1.Y : _ZMin = box.Item1.Z
            _XMax = box.Item2.X : _YMax = box.Item2.Y : _ZMax = box.Item2.Z
        End If
        _Processed = mesh.Processed
        _mesh = mesh
    End Sub
    ''' <summary>
    ''' Name which will appear in layer tree
    ''' </summary>
    Private _meshName As String
    ''' <summary>
    ''' Holds the property's name as a string, so callers can match it against PropertyChanged
    ''' names.
    ''' </summary>
    Public Const PI_MESH_NAME As String = "MeshName"
    Public Property MeshName As String 'Gets or sets display Name
        Get
            Return _meshName
        End Get
        Set(value As String)
            ' String.Equals accepts Nothing on either side; assigning the same name changes
            ' nothing and raises no event.
            If String.Equals(_meshName, value) Then Exit Property
            _meshName = value
            If _mesh Is Nothing = False Then
                _mesh.Id = _meshName
            End If
            OnPropertyChanged(NameOf(MeshName))
        End Set
    End Property

    Private _visible As Boolean
    Public Const PI_VISIBLE As String = "Visible"
    Public Property Visible As Boolean
        Get
            Return _visible
        End Get
        Set(value As Boolean)
            If _visible = value Then Exit Property
            _visible = value
            If _mesh Is Nothing = False Then
                _mesh.Visible = _visible
            End If
            OnPropertyChanged(NameOf(Visible))
        End Set
    End Property

    Private _isTransparent As Boolean
    Public Const PI_TRANSPARENT As String = "Transparent"
    Public Property Transparent As Boolean
        Get
            Return _isTransparent
        End Get
        Set(value As Boolean)
            If _isTransparent = value Then Exit Property
            _isTransparent = value
            If _mesh Is Nothing = False Then
                _mesh.SetMeshTransparency(_isTransparent)
            End If
            OnPropertyChanged(NameOf(Transparent))
        End Set
    End Property

    Private _designColor As Color
    Public Const PI_COLOR As String = "DesignColor"
    Public Property DesignColor As Color
        Get
            Return _designColor
        End Get
        Set(value As Color)
            ' After the colour is set on the mesh, the current transparency flag is passed to
            ' SetMeshTransparency again.
            If _designColor = value Then Exit Property
            _designColor = value
            If _mesh Is Nothing = False Then
                _mesh.Color = Me.DesignColor
                _mesh.SetMeshTransparency(_isTransparent)
            End If
            OnPropertyChanged(NameOf(DesignColor))
        End Set
    End Property

    Public ReadOnly Property DescriptiveTags As List(Of String)
        Get
            ' Returns the mesh's own list, not a copy, so edits through this property change the
            ' live mesh directly.
            Return _mesh.DescriptiveTags
        End Get
    End Property

    ''' <summary>
    ''' Depending on this setting, a mesh will be treated in virtually different ways during reporting
    ''' and visualization.  Meshes classified as Existing will show up yellow in reports if they appear
    ''' in the way of a Representation and meshes classified as Proposed will show as caution volumes.
    ''' If a mesh's type is left Unspecified, the desired behavior must be specified manually.
    ''' </summary>
    Private _meshClassification As AegisMesh.MeshType?
    Public Const PI_MESH_CLASSIFICATION As String = "Classification"
    Public Property Classification As AegisMesh.MeshType
        Get
            ' A classification that was never set reads as Unspecified.
            If _meshClassification.HasValue Then
                Return _meshClassification.Value
            Else
                Return AegisMesh.MeshType.Unspecified
            End If
        End Get
        Set(value As AegisMesh.MeshType)
            ' The Nothing check comes first because comparing a nullable that holds no value does
            ' not give True.
            If _meshClassification Is Nothing OrElse _meshClassification <> value Then
                _meshClassification = value
                If _mesh Is Nothing = False AndAlso _meshClassification.HasValue Then
                    _mesh.Type = _meshClassification.Value
                End If
                OnPropertyChanged(NameOf(Classification))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Style to use for representing mesh volume in reports
    ''' </summary>
    Public ReadOnly Property MeshReportStyle As PolygonStyle
    Public Const PI_MESH_REPORT_STYLE As String = "MeshReportStyle"

    ''' <summary>
    ''' Is true if the metrics (Volume, Area, etc.) should be displayed in project
    ''' units.
    ''' </summary>
    Public ReadOnly Property IsProjectMetric As Boolean
    Public Const PI_IS_PROJECT_METRIC As String = "IsProjectMetric"

    Public ReadOnly Property Volume As Double
    Public Const PI_VOLUME As String = "Volume"

    Public ReadOnly Property VolumeString As String
    Public Const PI_VOLUME_STRING As String = "VolumeString"

    Public ReadOnly Property ImportDate As String
    Public Const PI_IMPORT_DATE As String = "ImportDate"

    Public ReadOnly Property SourceFile As String
    Public Const PI_SOURCE_FILE As String = "SourceFile"

    Public ReadOnly Property PointCount As String
    Public Const PI_POINT_COUNT As String = "PointCount"

    Public ReadOnly Property TriangleCount As String
    Public Const PI_TRIANGLE_COUNT As String = "TriangleCount"

    Public ReadOnly Property XMin As Double
    Public Const PI_X_MIN As String = "XMin"

    Public ReadOnly Property YMin As Double
    Public Const PI_Y_MIN As String = "YMin"

    Public ReadOnly Property ZMin As Double
    Public Const PI_Z_MIN As String = "ZMin"

    Public ReadOnly Property XMax As Double
    Public Const PI_X_MAX As String = "XMax"

    Public ReadOnly Property YMax As Double
    Public Const PI_Y_MAX As String = "YMax"

    Public ReadOnly Property ZMax As Double
    Public Const PI_Z_MAX As String = "ZMax"

    Public ReadOnly Property Checked As Boolean
    Public Const PI_CHECKED As String = "Checked"

    Public ReadOnly Property MemorySize As String
    Public Const PI_MEMEORY_SIZE As String = "MemorySize"

    Public ReadOnly Property Processed As Boolean
    Public Const PI_PROCESSED As String = "Processed"

    Public ReadOnly Property IsWarningDisplayed As Boolean
    Public Const PI_IS_WARNING_DISPLAYED As String = "IsWarningDisplayed"

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    Private Sub PropertyViewModel_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        ' Sets the warning when the report style would draw nothing: the fill is off and the
        ' outline is either transparent or 0 thick.
        _IsWarningDisplayed = (_MeshReportStyle.Fill.isFilled = False AndAlso (_MeshReportStyle.OutlineColor = Color.Transparent OrElse _MeshReportStyle.OutlineThickness = 0))

        OnPropertyChanged(NameOf(IsWarningDisplayed))
    End Sub

    ''' <summary>
    ''' Public so other code can raise change notifications for properties this class does not set
    ''' itself.
    ''' </summary>
    Public Sub OnPropertyChanged(property_str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(property_str))
    End Sub

    Public Sub ResetToDefault()
        ' Does nothing when there is no report style. The outline takes the design colour before
        ' the style's own ResetToDefault runs.
        If (Not (MeshReportStyle Is Nothing)) Then
            MeshReportStyle.OutlineColor = _designColor
            MeshReportStyle.ResetToDefault()
        End If
    End Sub
    Public Sub MakeInvisible()
        If (Not (MeshReportStyle Is Nothing)) Then
            ' Hides the report style by making its outline and background transparent; the mesh is
            ' not changed until ApplyUnappliedChanges.
            MeshReportStyle.Outline.Color = Color.Transparent
            MeshReportStyle.BackgroundColor = Color.Transparent
        End If
    End Sub

    ''' <summary>
    ''' Writes the snapshot's values onto the live mesh only; this view model's backing fields keep
    ''' their edited values, and no PropertyChanged is raised. The tags are copied with ToList, so
    ''' the snapshot keeps its own list for a later Revert.
    ''' </summary>
    Public Sub Revert()
        _mesh.Id = _originalState.Id
        _mesh.Type = _originalState.Type
        _mesh.Visible = _originalState.Visible
        _mesh.Color = _originalState.Color
        _mesh.ReportStyle = _originalState.ReportStyle
        _mesh.DescriptiveTags = _originalState.DescriptiveTags.ToList()
    End Sub

    Public Sub ApplyUnappliedChanges()
        ' Assigns the style object held here to the mesh, so any later change to that object also
        ' shows on the mesh.
        _mesh.ReportStyle = MeshReportStyle
    End Sub

    Public Function MeshHasChanged() As Boolean
        ' Uses the shared Object.Equals, so the answer depends on how AegisMesh defines equality
        ' between the live mesh and the snapshot.
        Return Not (Equals(_mesh, _originalState))
    End Function

End Class
