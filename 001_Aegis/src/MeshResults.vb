' Holds the evaluated volume, density, tonnage and attribute values for one mesh and raises
' PropertyChanged when any of them is reassigned. The attribute-only constructor derives density
' from the attributes and multiplies it by the mesh's volume to get tonnage. Later setters do not
' recompute each other, so changing Volume or Density leaves Tonnage as it was. Name is copied
' from the mesh Id once at construction, and assigning VolumeMesh later does not update it.
Imports System.ComponentModel
Imports UUBase.Common.Math

Public Class MeshResults
   Implements INotifyPropertyChanged
#Region "Constructors"
   Public Sub New(mesh As AegisMesh, volume As Double, tonnage As Double, density As Double, attributes As Dictionary(Of String, Double))
      ' A null mesh leaves Name as Nothing instead of failing here.
      If mesh IsNot Nothing Then mName = mesh.Id
      _mesh = mesh
      _volume = volume
      _tonnage = tonnage
      _density = density
      _attributes = attributes
   End Sub

   ''' <summary>
   ''' The results the block model evaluator gave for the mesh's triangles: the attribute values,
   ''' the mesh's own volume, its density when the attributes hold one (a "density" attribute,
   ''' any case; else NaN) and the tonnage they give.
   ''' </summary>
   Public Sub New(mesh As AegisMesh, attributes As Dictionary(Of String, Double))
      ' Reads mesh.Volume, so this overload needs a non-null mesh. Volume 10 with a "Density"
      ' entry of 2.5 gives tonnage 25; with no density key both density and tonnage are NaN.
      Me.New(mesh, mesh.Volume, mesh.Volume * DensityOf(attributes), DensityOf(attributes), attributes)
   End Sub

   Private Shared Function DensityOf(attributes As Dictionary(Of String, Double)) As Double
      If attributes Is Nothing Then Return Double.NaN
      For Each kvp In attributes
         ' Keys are matched ignoring case, so if the dictionary holds both "density" and
         ' "DENSITY", whichever is enumerated first supplies the value.
         If String.Equals(kvp.Key, "density", StringComparison.OrdinalIgnoreCase) Then Return kvp.Value
      Next
      Return Double.NaN
   End Function
#End Region
#Region "Properties"
   Public Const PI_VOLUME_MESH = "VolumeMesh"
   Private _mesh As AegisMesh
   Public Property VolumeMesh() As AegisMesh
      Get
         Return _mesh
      End Get
      Set(ByVal value As AegisMesh)
         ' This is a reference check, so editing the same mesh object in place raises no
         ' notification.
         If _mesh IsNot value Then
            _mesh = value
            OnPropertyChanged(PI_VOLUME_MESH)
         End If
      End Set
   End Property
   Public Const PI_VOLUME = "Volume"
   Private _volume As Double
   Public Property Volume() As Double
      Get
         Return _volume
      End Get
      Set(ByVal value As Double)
         ' If the helper judges the new value within 0.000001 of the stored one, the field keeps
         ' its old value and no event is raised.
         If DoubleHelper.DoubleEquals(value, _volume, 0.000001) = False Then
            _volume = value
            OnPropertyChanged(PI_VOLUME)
         End If
      End Set
   End Property
   Public Const PI_TONNAGE = "Tonnage"
   Private _tonnage As Double
   Public Property Tonnage() As Double
      Get
         Return _tonnage
      End Get
      Set(ByVal value As Double)
         If DoubleHelper.DoubleEquals(value, _tonnage, 0.000001) = False Then
            _tonnage = value
            OnPropertyChanged(PI_TONNAGE)
         End If
      End Set
   End Property
   Public Const PI_DENSITY = "Density"
   Private _density As Double
   Public Property Density() As Double
      Get
         Return _density
      End Get
      Set(ByVal value As Double)
         If DoubleHelper.DoubleEquals(value, _density, 0.000001) = False Then
            _density = value
            OnPropertyChanged(PI_DENSITY)
         End If
      End Set
   End Property
   Public Const PI_ATTRIBUTES = "Attributes"
   Private _attributes As Dictionary(Of String, Double)
   Public Property Attributes() As Dictionary(Of String, Double)
      Get
         Return _attributes
      End Get
      Set(ByVal value As Dictionary(Of String, Double))
         ' Adding or changing entries in the existing dictionary raises nothing; only assigning a
         ' different dictionary does.
         If _attributes IsNot value Then
            _attributes = value
            OnPropertyChanged(PI_ATTRIBUTES)
         End If
      End Set
   End Property

   ''' <summary>
   ''' Builds "key: value" pairs in sorted key order, for example "density: 2.7, grade: 1.2", with
   ''' each value formatted by the given Rounding.
   ''' </summary>
   Public Function ListAttributes(rp As Rounding) As String
      If Attributes Is Nothing Then Return String.Empty
      Dim k As List(Of String) = Attributes.Keys.ToList
      Dim s As New List(Of String)
      k.Sort()
      For Each key As String In k
         s.Add(String.Format("{0}: {1}", key, rp.RoundToString(Attributes(key))))
      Next
      If s.Count = 0 Then Return String.Empty
      If s.Count = 1 Then Return s(0)
      Return String.Join(", ", s)
   End Function

#End Region
#Region "INotifyPropertyChanged"
   Public Const PI_NAME = "Name"
   Private mName As String
   Public Property Name() As String
      Get
         Return mName
      End Get
      Set(ByVal value As String)
         ' VB string equality treats Nothing and "" as equal, so switching between them raises no
         ' event.
         If Not value = mName Then
            mName = value
            OnPropertyChanged(PI_NAME)
         End If
      End Set
   End Property
   Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
   Public Sub OnPropertyChanged(ByVal str As String)
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
   End Sub
#End Region
End Class
