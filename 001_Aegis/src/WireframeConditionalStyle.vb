' Holds one conditional wireframe rule: a criteria expression, whether matching slices are
' visible, and their polygon options. Every setter goes through SetProperty, so PropertyChanged
' fires only when a value really changes. Load copies another instance's values into this one, and
' Clone builds a fresh instance and Loads it, so both copy paths share one routine.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports UUBase.Common.Core.Interfaces

Public Class WireframeConditionalStyle
  Implements IBindableObject

  Public Const PiCriteria = "Criteria"
  Private _Criteria As String
  Public Property Criteria As String
    Get
      Return _Criteria
    End Get
    Set(ByVal value As String)
      SetProperty(_Criteria, value)
    End Set
  End Property

  Public Const PiSliceVisible = "SliceVisible"
  Private _sliceVisible As Boolean
  Public Property SliceVisible As Boolean
    Get
      Return _sliceVisible
    End Get
    Set(ByVal value As Boolean)
      SetProperty(_sliceVisible, value)
    End Set
  End Property

  Public Const PiSliceStyle = "SliceStyle"
  Private _sliceStyle As Settings.New_Project_Settings.Misc._Settings_Objects.WireframeRenderSettings.PolygonOptions
  Public Property SliceStyle As Settings.New_Project_Settings.Misc._Settings_Objects.WireframeRenderSettings.PolygonOptions
    Get
      Return _sliceStyle
    End Get
    Set(ByVal value As Settings.New_Project_Settings.Misc._Settings_Objects.WireframeRenderSettings.PolygonOptions)
      SetProperty(_sliceStyle, value)
    End Set
  End Property

  Public Sub New()
  End Sub

  ''' <summary>
  ''' The style of the meshes of one type: its criterion selects them, the slice is drawn with the style
  ''' given, or with the mesh's own report style where useMeshReportStyle is set.
  ''' </summary>
  Public Sub New(type As AegisMesh.MeshType, style As UUBase.Common.ObjectStyles.PolygonStyle, visible As Boolean, useMeshReportStyle As Boolean)
    ' The enum is interpolated as its member name, so the criterion reads as "AegisMesh.Type = "
    ' followed by that name.
    _Criteria = $"AegisMesh.Type = {type}"
    _sliceVisible = visible
    ' The flag is passed inverted: setting useMeshReportStyle gives False here.
    _sliceStyle = New Settings.New_Project_Settings.Misc._Settings_Objects.WireframeRenderSettings.PolygonOptions(style, Not useMeshReportStyle)
  End Sub

  ''' <summary>The meshes of one type outlined in a colour and dash, one unit thick.</summary>
  Public Sub New(type As AegisMesh.MeshType, color As System.Drawing.Color, dashStyle As System.Drawing.Drawing2D.DashStyle, visible As Boolean)
    ' Fill is transparent and the label text is empty, so only the outline shows;
    ' useMeshReportStyle is False, so the given colour and dash are used.
    Me.New(type, New UUBase.Common.ObjectStyles.PolygonStyle(New UUBase.Common.ObjectStyles.FillStyle(System.Drawing.Color.Transparent), New UUBase.Common.ObjectStyles.LineStyle2(color, 1, dashStyle), New UUBase.Common.String.TextLabel(String.Empty, New UUBase.Common.ObjectStyles.TextStyle())), visible, False)
  End Sub

  Public Shared Function BlankStyle() As WireframeConditionalStyle
    ' Empty criteria, visible, with an invisible polygon style and False for the flag.
    Return New WireframeConditionalStyle() With {.Criteria = String.Empty, .SliceVisible = True,
                                                 .SliceStyle = New Settings.New_Project_Settings.Misc._Settings_Objects.WireframeRenderSettings.PolygonOptions(UUBase.Common.ObjectStyles.PolygonStyle.Invisible, False)
                                                 }
  End Function


#Region "-- Implements INotifyPropertyChanged --"


  Protected Function SetProperty(Of T)(ByRef storage As T, ByVal value As T, <CallerMemberName()> Optional propertyName As String = Nothing) As Boolean
    ' Object.Equals accepts Nothing on either side; an equal value leaves storage unchanged,
    ' raises nothing and returns False.
    If Object.Equals(storage, value) Then
      Return False
    Else
      storage = value
      ' CallerMemberName supplies the calling property's name, such as "SliceVisible", matching
      ' the Pi constants.
      OnPropertyChanged(propertyName)
      Return True
    End If
  End Function

  Protected Sub OnPropertyChanged(<CallerMemberName()> Optional propertyName As String = Nothing)
    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
  End Sub

  Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
#End Region


  Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
    Dim copy As WireframeConditionalStyle = TryCast(item, WireframeConditionalStyle)
    ' Input that is Nothing or another type is ignored, leaving this instance unchanged.
    If copy IsNot Nothing Then
      Criteria = copy.Criteria
      SliceVisible = copy.SliceVisible
      ' The source style is passed to this instance's SliceStyle.Load rather than assigned, so
      ' no SliceStyle change is raised here; an instance without one gets a copy of the source's.
      If SliceStyle Is Nothing Then SliceStyle = copy.SliceStyle?.Clone() Else SliceStyle.Load(copy.SliceStyle)
    End If
  End Sub

  ''' <summary>
  ''' Satisfies the interface with the typed Clone below.
  ''' </summary>
  Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
    Return [Clone]()
  End Function

  Public Function [Clone]() As WireframeConditionalStyle
    ' The new instance has no SliceStyle yet, so Load takes its Clone branch rather than sharing
    ' the source's SliceStyle reference.
    Dim r = New WireframeConditionalStyle()
    r.Load(Me)
    Return r
  End Function
End Class
