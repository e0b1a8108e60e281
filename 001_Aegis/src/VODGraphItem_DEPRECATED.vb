' Project-level graph item whose extra saved state is a single plot style for a VOD curve, stored
' after the base graph data behind a version tag. Loading the style also subscribes to its
' changes, which are passed on as a property change of this item under the VodPlotStyle
' identifier. drawPlots checks that a project and its explosive are present before running the
' base plotting.
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Public Class VODGraphItem_DEPRECATED
  Inherits GraphItem_DEPRECATED

  Private _CURRENT_VERSION As Integer

  Public Const VOD_PLOT_STYLE_PROPERTY_IDENTIFIER As String = "VodPlotStyle"
  Private _vodPlotStyle As PlotStyle

  Public Overrides Sub ReadFromStream(inputStream As IO.Stream)
    Dim br As IO.BinaryReader
    MyBase.ReadFromStream(inputStream)
    br = New IO.BinaryReader(inputStream)
    ' The stored tag must equal _CURRENT_VERSION exactly; there is no branch for reading other
    ' versions.
    If br.ReadInt32 <> _CURRENT_VERSION Then
      Throw New Exception("Invalid file version.")
    End If
    _vodPlotStyle = readPlotStyle(br)
    ' The handler is attached only here, after the style has been read, so the style's edits
    ' notify this item only once it has been loaded from a stream.
    setupPlotStyleHandler()
  End Sub

  Public Overrides Sub writeToStream(outputStream As IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
    Dim bw As IO.BinaryWriter
    MyBase.writeToStream(outputStream, saveAsReleaseVersion)
    bw = New IO.BinaryWriter(outputStream)
    bw.Write(_CURRENT_VERSION)
    writePlotStyle(_vodPlotStyle, bw)
    bw.Flush()
  End Sub


  Private Sub setupPlotStyleHandler()
    AddHandler _vodPlotStyle.PropertyChanged, AddressOf plotStylePropertyChanged
  End Sub

  Public ReadOnly Property VodPlotStyle() As PlotStyle
    Get
      Return _vodPlotStyle
    End Get
  End Property

  Protected Overrides Sub buildPropertySettingsList()
    Dim ps As PropertySettings
    MyBase.buildPropertySettingsList()
    ps = New PropertySettings(VOD_PLOT_STYLE_PROPERTY_IDENTIFIER)
    ps.DisplayName = My.Resources.UI_Strings.str_VOD_Plot_Style
    ps.Category = My.Resources.UI_Strings.str_Plot_Style
    _propertySettingsList.Add(ps)
  End Sub

  ''' <summary>
  ''' Returns a message describing why nothing can be plotted, or Nothing once the base plotting has
  ''' run.
  ''' </summary>
  Protected Overrides Function drawPlots() As String
    Dim strReturn As String
    If _project Is Nothing Then
      strReturn = My.Resources.UI_Strings.str_No_project
    ElseIf _project.Explosive Is Nothing Then
      strReturn = My.Resources.UI_Strings.str_No_explosive_set_for_project
    Else
      _project.Explosive.GetVOD(_project.ChargeDiameter)
      MyBase.drawPlots()
      strReturn = Nothing
    End If
    Return strReturn
  End Function

  Public Overrides ReadOnly Property Context() As IReportItem.ItemContext
    Get
      ' Project context: the graph takes its data from the project's explosive and charge diameter
      ' rather than from a single item.
      Return IReportItem.ItemContext.Project
    End Get
  End Property

  Public Overrides ReadOnly Property ItemName() As String
    Get
      Return My.Resources.UI_Strings.str_VOD_Graph
    End Get
  End Property


  Private Sub plotStylePropertyChanged(sender As Object, e As PropertyChangedEventArgs)
    OnVODPlotStylePropertyChanged()
  End Sub

  Private Sub OnVODPlotStylePropertyChanged()
    OnPropertyChanged(VOD_PLOT_STYLE_PROPERTY_IDENTIFIER)
  End Sub
End Class
