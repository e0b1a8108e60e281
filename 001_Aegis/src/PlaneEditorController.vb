' Keeps one plane open for editing and exposes its normal components X, Y, Z, its offset d and its
' equation as properties that raise PropertyChanged. RebuildPlane makes a new plane from those
' property values and swaps it into the caller's collection in place of the working plane.
' RestorePlane puts back the snapshot taken at construction. Three fields share the state: the
' plane that is in the collection, the snapshot, and the instance that edits start from. All of
' these depend on the constructor that takes a plane.
Imports calmeZo.Aegis.Base
Imports System.ComponentModel
Imports UU_CAD
Imports UUBase.Common.Math.Geometry

Public Class PlaneEditorController
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Holds the values shown in the properties, and supplies color, visibility, viewing rectangle,
    ''' ID and other details when the plane is rebuilt.
    ''' </summary>
    Private m_controlledPlane As AegisPlane
    ''' <summary>
    ''' Snapshot taken at construction. RestorePlane reinserts it and PlaneHasChanged compares
    ''' against it.
    ''' </summary>
    Private m_beforePlane As AegisPlane
    ''' <summary>
    ''' The instance currently held in the caller's collection, so it is the one that Remove
    ''' targets.
    ''' </summary>
    Private m_working As AegisPlane

    Public Sub New()

    End Sub

    ''' <summary>Edits a copy of the plane; the plane as it was is kept for RestorePlane.</summary>
    Public Sub New(plane As AegisPlane)
        m_working = plane
        m_beforePlane = New AegisPlane(plane)
        m_controlledPlane = New AegisPlane(plane)
        UpdateProperties()
    End Sub

    Private Sub UpdateProperties()
        ' The name is passed explicitly because CallerMemberName would supply "UpdateProperties".
        ' The X, Y, Z and d setters raise an event only for values that actually differ.
        SetProperty(_planeEquation, m_controlledPlane.Equation, PI_EQUATION)
        X = m_controlledPlane.Plane.normal.x
        Y = m_controlledPlane.Plane.normal.y
        Z = m_controlledPlane.Plane.normal.z
        d = m_controlledPlane.Plane.d
    End Sub

    Public Sub RebuildPlane(project_CAD_planes_collection As ICollection(Of CADPlane))
         
        ' Reads the backing fields, so the new plane uses whatever values were last bound to X, Y,
        ' Z and d.
        Dim new_Normal = New Vector3(_X, _Y, _Z)
        Dim new_Plane3 As New Plane3(new_Normal, _d)
        new_Plane3.project(m_controlledPlane.ViewingRectangle.Midpoint)
        Dim np = New CADPlane(new_Plane3, m_controlledPlane.Color, m_controlledPlane.Visible, m_controlledPlane.ViewingRectangle.Width, m_controlledPlane.ViewingRectangle.Height, m_controlledPlane.ViewingRectangle.Midpoint, m_controlledPlane.ViewingRectangle.Rotation)
        'The fastest way to update a plane equation with AegisPlane working backwards, allows all of the casting to happen, 
        'update with AegisPlane the graphic view object
        m_controlledPlane = New AegisPlane(np,
                                           m_controlledPlane.ID,
                                           m_controlledPlane.GroupName,
                                           m_controlledPlane.Comments,
                                           m_controlledPlane.Metadata,
                                           m_controlledPlane.DescriptiveTags)

        'trigger updates
        UpdateProperties()

        ' If m_working is not in the collection, Remove returns False and the new plane is still
        ' added.
        project_CAD_planes_collection.Remove(m_working)
        project_CAD_planes_collection.Add(m_controlledPlane)
        ' The rebuilt plane becomes the working one and a fresh edit source is made from it, so a
        ' later RebuildPlane removes the right instance.
        m_working = m_controlledPlane
        m_controlledPlane = New AegisPlane(m_working)

        'update the grid to reset the selection sets
        m_working.Selected = False
        m_working.Selected = True
    End Sub
    Public Sub RestorePlane(project_CAD_planes_collection As ICollection(Of CADPlane))
        ' m_working is left pointing at the plane that was just removed.
        project_CAD_planes_collection.Remove(m_working)
        project_CAD_planes_collection.Add(m_beforePlane)
        m_beforePlane.Selected = False
        m_beforePlane.Selected = True
    End Sub

    Public Sub UpdateMetaData()
        'it's a reference, so updating the working copy (submitted at the OK button)
        'will update the controlledPlane set by AegisPlane
        m_working.Metadata.Update()
    End Sub

    Public Function PlaneHasChanged() As Boolean
        ' Before any rebuild, m_working is the plane that was passed in and m_beforePlane is its
        ' snapshot, so the result depends on AegisPlane's Equals.
        Return Not Object.Equals(m_working, m_beforePlane)
    End Function
#Region "INotifyPropertyChanged Implementation"

    Private _X As Double
    Public Const PI_X = "X"
    Public Property X As Double
        Get
            Return _X
        End Get
        Set(value As Double)
            SetProperty(_X, value)
        End Set
    End Property
    Private _Y As Double
    Public Const PI_Y = "Y"
    Public Property Y As Double
        Get
            Return _Y
        End Get
        Set(value As Double)
            SetProperty(_Y, value)
        End Set
    End Property
    Private _Z As Double
    Public Const PI_Z = "Z"
    Public Property Z As Double
        Get
            Return _Z
        End Get
        Set(value As Double)
            SetProperty(_Z, value)
        End Set
    End Property
    Private _d As Double
    Public Const PI_D = "d"
    Public Property d As Double
        Get
            Return _d
        End Get
        Set(value As Double)
            SetProperty(_d, value)
        End Set
    End Property
    Private _planeEquation As String
    ''' <summary>
    ''' Equation has no setter. It changes only through UpdateProperties, which uses this name.
    ''' </summary>
    Public Const PI_EQUATION = "Equation"
    Public ReadOnly Property Equation As String
        Get
            Return _planeEquation
        End Get
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' For example, with _X = 0.5, setting X = 0.5 returns False and raises nothing, while X = 1
    ''' stores 1 and raises PropertyChanged("X").
    ''' </summary>
    Protected Function SetProperty(Of T)(ByRef storage As T, value As T, <Runtime.CompilerServices.CallerMemberName> Optional propertyName As String = Nothing) As Boolean
        If Object.Equals(storage, value) Then
            Return False
        End If

        storage = value
        OnPropertyChanged(propertyName)
        Return True
    End Function

    Protected Sub OnPropertyChanged(<Runtime.CompilerServices.CallerMemberName> Optional propertyName As String = Nothing)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
#End Region

End Class
