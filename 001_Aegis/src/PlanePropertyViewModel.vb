' Exposes one AegisPlane's editable properties for data binding and writes each edit straight into
' that plane. The plane constructor fills the backing fields from the plane, builds a second
' AegisPlane from it, and subscribes to the plane's PropertyChanged so that ModifiedBy and
' ModifiedDate follow its Metadata. Each editable setter compares the new value, stores it, pushes
' it into the plane when there is one, then raises PropertyChanged. PlaneHasChanged compares the
' two planes, and RestorePlane swaps the edited plane in a collection for the second one.
Imports System.ComponentModel
Imports UU_CAD

Public Class PlanePropertyViewModel
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Receives every setter's write-through, so edits land on the plane as they are made.
    ''' </summary>
    Private aegis_plane_base_version As AegisPlane
    ''' <summary>
    ''' Built from the plane in the constructor and never written by any setter here; RestorePlane
    ''' puts it into the collection in place of the edited plane.
    ''' </summary>
    Private aegis_plane_editor_version As AegisPlane

    Public Sub RestorePlane(project_CAD_planes_collection As ICollection(Of CADPlane))
        ' ICollection.Remove returns False when the plane is absent, and the Add below runs
        ' anyway, so the second plane is added whether or not anything was removed.
        project_CAD_planes_collection.Remove(aegis_plane_base_version)
        project_CAD_planes_collection.Add(aegis_plane_editor_version)
    End Sub

    Public Function PlaneHasChanged() As Boolean
        ' Shared Object.Equals is True for the same reference or both Nothing, and otherwise
        ' defers to AegisPlane's Equals; after the parameterless constructor both fields are
        ' Nothing, so this returns False.
        Return Not Object.Equals(aegis_plane_base_version, aegis_plane_editor_version)
    End Function


    Public Sub New()
    End Sub

    ''' <summary>Edits go into the given plane; a copy of it as it was is kept for RestorePlane.</summary>
    Public Sub New(plane As AegisPlane)
        aegis_plane_base_version = plane
        aegis_plane_editor_version = New AegisPlane(plane)
        ' Fields are set directly rather than through the properties, so no PropertyChanged is
        ' raised and nothing is written back; ModifiedDate stays Nothing until the plane first
        ' raises PropertyChanged.
        _name = plane.ID
        _comments = plane.Comments
        _visible = plane.Visible
        _d_color = plane.Color
        _created_by = plane.CreatedBy
        ' A missing creation date becomes an empty string; otherwise the date's default ToString
        ' text is kept.
        _created_date = If(plane.CreatedDate.HasValue, plane.CreatedDate.Value.ToString(), String.Empty)
        _modified_by = plane.Metadata?.UpdatedBy
        AddHandler plane.PropertyChanged, AddressOf plane_PropertyChanged
    End Sub

    ''' <summary>
    ''' Assigns through ModifiedBy and ModifiedDate so their own change checks decide whether to
    ''' notify; unlike the constructor it reads Metadata without a null check, so the plane needs
    ''' Metadata whenever it raises the event.
    ''' </summary>
    Private Sub plane_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        'If any component of the plane changes, update the metadata.
        Me.ModifiedBy = aegis_plane_base_version.Metadata.UpdatedBy
        Me.ModifiedDate = aegis_plane_base_version.Metadata.DateUpdatedInLocalTime()
    End Sub

    Public Const PI_NAME As String = "Name"
    Private _name As String
    Public Property Name As String
        Get
            Return _name
        End Get
        Set
            ' Shared String.Equals treats Nothing and an empty string as different, so changing
            ' Nothing to "" counts as a change and raises PropertyChanged.
            If String.Equals(_name, Value) = False Then
                Me._name = Value
                ' Without a plane (parameterless constructor) the value is only held here, but it
                ' is still announced.
                If Not (aegis_plane_base_version Is Nothing) Then
                    aegis_plane_base_version.ID = _name
                End If
                OnPropertyChanged(NameOf(Name))
            End If
        End Set
    End Property

    Public Const PI_COMMENTS As String = "Comments"
    Private _comments As String
    Public Property Comments As String
        Get
            Return _comments
        End Get
        Set
            If String.Equals(_comments, Value) = False Then
                Me._comments = Value
                If Not (aegis_plane_base_version Is Nothing) Then
                    aegis_plane_base_version.Comments = _comments
                End If
                OnPropertyChanged(NameOf(Comments))
            End If
        End Set
    End Property

    Public Const PI_VISIBLE As String = "PlaneVisible"
    Private _visible As Boolean
    Public Property PlaneVisible As Boolean
        Get
            Return _visible
        End Get
        Set
            If _visible <> Value Then
                Me._visible = Value
                If Not (aegis_plane_base_version Is Nothing) Then
                    aegis_plane_base_version.Visible = _visible
                End If
                OnPropertyChanged(NameOf(PlaneVisible))
            End If
        End Set
    End Property

    Public Const PI_TRANSPARENT As String = "PlaneTransparent"
    Private _transparent As Boolean
    Public Property PlaneTransparent As Boolean
        Get
            Return _transparent
        End Get
        Set
            If _transparent <> Value Then
                Me._transparent = Value
                If Not (aegis_plane_base_version Is Nothing) Then
                    aegis_plane_base_version.SetPlaneTransparency(_transparent)
                End If
                OnPropertyChanged(NameOf(PlaneTransparent))
            End If
        End Set
    End Property


    Public Const PI_COLOR As String = "PlaneDesignColor"
    Private _d_color As System.Drawing.Color
    Public Property PlaneDesignColor As System.Drawing.Color
        Get
            Return _d_color
        End Get
        Set
            ' Color equality also compares the name and known-colour state, so Color.Red and
            ' Color.FromArgb(255, 255, 0, 0) differ and the setter runs even though their ARGB
            ' values match.
            If _d_color <> Value Then
                _d_color = Value
                If Not (aegis_plane_base_version Is Nothing) Then
                    aegis_plane_base_version.Color = Me.PlaneDesignColor
                    'Update the color in real time.
                    aegis_plane_base_version.SetPlaneTransparency(_transparent)
                End If
                OnPropertyChanged(NameOf(PlaneDesignColor))
            End If
        End Set
    End Property

    Public ReadOnly Property DescriptiveTags As System.Collections.Generic.List(Of String)
        Get
            ' Reads the plane without a null check, so this needs the plane constructor.
            Return aegis_plane_base_version.DescriptiveTags
        End Get
    End Property

    Public Const PI_MODIFIED_BY As String = "ModifiedBy"
    Private _modified_by As String
    Public Property ModifiedBy As String
        Get
            Return _modified_by
        End Get
        Set
            ' VB string = treats Nothing and "" as equal, so a move between them raises nothing,
            ' unlike the String.Equals checks above; this value is never written to the plane.
            If Not (Value = _modified_by) Then
                _modified_by = Value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(ModifiedBy)))
            End If
        End Set
    End Property


    Public Const PI_MODIFIED_DATE As String = "ModifiedDate"
    Private _modified_date As String
    Public Property ModifiedDate As String
        Get
            Return _modified_date
        End Get
        Set
            If (Not Value = _modified_date) Then
                _modified_date = Value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(ModifiedDate)))
            End If
        End Set
    End Property

    Public Const PI_CREATED_BY As String = "CreatedBy"
    Private _created_by As String
    Public ReadOnly Property CreatedBy As String
        Get
            Return _created_by
        End Get
    End Property

    Public Const PI_CREATED_DATE As String = "CreatedDate"
    Private _created_date As String
    Public ReadOnly Property CreatedDate As String
        Get
            Return _created_date
        End Get
    End Property

    Public Const PI_NORMALX As String = "NormalX"
    Private _normX As Double
    Public ReadOnly Property NormalX As Double
        Get
            Return _normX
        End Get
    End Property

    Public Const PI_NORMALY As String = "NormalY"
    Private _normY As Double
    Public ReadOnly Property NormalY As Double
        Get
            Return _normY
        End Get
    End Property

    Public Const PI_NORMALZ As String = "NormalZ"
    Private _normZ As Double
    Public ReadOnly Property NormalZ As Double
        Get
            Return _normZ
        End Get
    End Property

    Public Const PI_D As String = "d"
    Private _d As Double
    Public ReadOnly Property d As Double
        Get
            Return _d
        End Get
    End Property


    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Public, so outside code can raise a notification for any name, such as one of the PI_
    ''' constants.
    ''' </summary>
    Public Sub OnPropertyChanged(property_str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(property_str))
    End Sub

End Class
