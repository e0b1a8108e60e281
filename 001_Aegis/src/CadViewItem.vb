' Provides the abstract base for report items that draw a 2D section of the project through a
' SectionRenderer2D. It holds the view settings: scale, margins, center, font, reference line,
' block model slice and legend. Each change is pushed into the renderer when one exists and raises
' a property-changed notification. Setup2DView copies the whole state into the renderer in one
' pass, then collects meshes, paths and points from the project and resolves their styles through
' the conditional-style settings that derived classes supply. Later changes to those settings
' reach the renderer through the handlers attached by the Attach methods. ReadFromStream and
' WriteVersion share a versioned binary layout in which each field appears only above a version
' threshold, so both must keep the same field order.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.Design
Imports Aegis.Extensions
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports calmeZo.Utilities.Serialization.Binary
Imports UU_CAD
Imports UU_CAD.VectorGraphics
Imports UU_CAD.Vector_Graphics
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.ObjectStyles
Imports UUBase.Common.String
Imports UUBase.Common.TypeConversion
Imports UUBase.Common.UserInterface
Imports UUBase.Common.UserInterface.Dialogs
Imports UUBase.Converter
Imports PropertySettings = DevComponents.DotNetBar.PropertySettings

''' <summary>
''' Derived classes must supply the three render-settings objects and create _section2d; until it
''' exists, almost every member skips the renderer and only stores its value.
''' </summary>
Public MustInherit Class CadViewItem : Inherits ReportItemWithContext : Implements IDrawsStringItem

#Region "Members"

  ' rendering
  Protected _section2d As SectionRenderer2D
  ''' <summary>
  ''' Persisted under the label "show mesh thickness" and handed to the renderer as ShowText.
  ''' </summary>
  Protected _showText As Boolean

  ' streaming
  Protected Const _CURRENT_BASE_VERSION As Integer = 11
#End Region

#Region "Streaming"

  ''' <summary>
  ''' Keeps the version found in the last stream read, so code running after ReadFromStream can tell
  ''' which layout the item came from.
  ''' </summary>
  Protected Property _streamed_base_version As Integer

  ''' <summary>
  ''' Fields must be read in exactly the order WriteVersion writes them, with the same version
  ''' thresholds; a version 7 file, for example, supplies the scale ratio, reference line fields,
  ''' dash style and block model data, but leaves the center and path report style at their
  ''' in-memory values.
  ''' </summary>
  Public Overrides Sub ReadFromStream(ByVal inputStream As System.IO.Stream)
    MyBase.ReadFromStream(inputStream)
    Dim reader As New System.IO.BinaryReader(inputStream)

    ' base version
    Dim base_version As Integer = reader.ReadInt32()
    _streamed_base_version = base_version
    ' Zero, negative and too-high versions are rejected before any further field is consumed, so a
    ' file from a newer layout fails with a message instead of being misread.
    If base_version < 1 Or base_version > _CURRENT_BASE_VERSION Then
      Throw New Exception("This version is not supported by this program. Please use a newer version.")
    End If

    ' margin (or type of scaling before version 1)
    _margin = reader.ReadPadding()

    ' scale
    _scale = reader.ReadSingle()

    ' this used to be a boolean determining if the scaling was done manually but this is deprecated
    If base_version = 1 Then reader.ReadBoolean()

    ' font
    _font = reader.ReadFont()

    ' show mesh thickness
    _showText = reader.ReadBoolean()

    ' render options
    WireframeRenderSettings.ConditionalStyles.Clear()
    ' The conditional styles were cleared just above: files at versions 1 to 10 rebuild them from
    ' the per-type mesh option blocks, while version 11 files carry none and leave the list empty.
    If base_version < _CURRENT_BASE_VERSION Then
      'When reading was still the version prior to the Aegis Version 2021.3 the conditional styles have to be inserted to mark the stope as a stope and the contact as a contact 

      'Put all meshes originating from Stope in the stope layer
      readMeshOptions(reader, AegisMesh.MeshType.Void)
      'Put all meshes with an origin that is unknown (the default is contact from Aegis Design but can also be different for meshes imported from other sources).
      readMeshOptions(reader, AegisMesh.MeshType.Contact)
      'put all meshes originating from Stope in a separate contact layer (it is NOT a default of Aegis design though)
      readMeshOptions(reader, AegisMesh.MeshType.StopeOutline)
      readMeshOptions(reader, AegisMesh.MeshType.Unspecified)
      ' BreakMesh options exist only from version 4, so versions 1 to 3 yield four conditional
      ' styles and later ones five.
      If base_version >= 4 Then
        readMeshOptions(reader, AegisMesh.MeshType.BreakMesh)
      End If
    End If


    ' The scale ratio flag appears from version 3; older files keep the current value.
    If base_version >= 3 Then
      _showScaleRatio = reader.ReadBoolean
    End If

    If base_version >= 5 Then
      _showReferenceLine = reader.ReadBoolean
      _ReferenceLineThickness = reader.ReadSingle()
      ' The color is read by a second reader over the same stream, continuing directly after the
      ' thickness.
      Dim BinaryReader = New System.IO.BinaryReader(inputStream)
      _ReferenceLineColor = BinaryReader.ReadColor()
    End If

    If base_version >= 6 Then
      ' The dash style is stored as its Int32 enum value.
      _ReferenceLineStyle = CType(reader.ReadInt32, DashStyle)
    End If

    If base_version >= 7 Then
      _showBlockModelSlice = reader.ReadBoolean

      ' Legend and block model parameters are each preceded by a presence flag; when it is set,
      ' the object reads itself from the stream at the current position.
      If reader.ReadBoolean() Then
        _legend = New UUBase.Common.Core.Legend(inputStream)
      End If

      If reader.ReadBoolean() Then
        _blockModelDisplayParameters = New UUBase.Common.Core.BlockModelDisplayParameters(inputStream)
        ' The handler is attached directly instead of through the property setter, so no value
        ' descriptions are set here; ContextChanged sets them when it runs with a block model.
        AddHandler _blockModelDisplayParameters.PropertyChanged, AddressOf blockModelDisplayParametesPropertyHandler
      End If
    End If

    'center
    If base_version >= 8 Then
      ' Center from version 8 and path report style from version 9; older files keep the current
      ' values.
      _center = reader.ReadPointF()
    End If

    'use path report style
    If base_version >= 9 Then
      UsePathReportStyle = reader.ReadBoolean
    End If
    ' Marks the item as already placed, so Initialize does not replace the loaded scale and center
    ' with automatic values.
    Inserted = True
  End Sub

  ''' <summary>
  ''' Releases up to and including Aegis_2021_2 get layout 10, with the per-type mesh option blocks
  ''' they need to rebuild their styles; later releases get layout 11 without them.
  ''' </summary>
  Public Overrides Sub writeToStream(ByVal outputStream As System.IO.Stream, ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
    MyBase.writeToStream(outputStream, saveAsReleaseVersion)

    Select Case saveAsReleaseVersion
      Case Is <= calmeZo.Aegis.Base.Version.Aegis_2021_2
        ' releases prior to the conditional styles
        WriteVersion(10, outputStream, saveAsReleaseVersion)
      Case Is > calmeZo.Aegis.Base.Version.Aegis_2021_2
        WriteVersion(_CURRENT_BASE_VERSION, outputStream, saveAsReleaseVersion)
      Case Else
        Throw New VersionToWriteNotSupportedException(Me)
    End Select

  End Sub

  ''' <summary>
  ''' Called only with 10 or 11, so every block guarded by versions 5 to 9 below is written.
  ''' </summary>
  Private Sub WriteVersion(ByVal version As Integer, ByVal outputStream As System.IO.Stream, ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
    Dim writer As New System.IO.BinaryWriter(outputStream)

    ' version
    writer.Write(version)

    'margin (in Aegis 2016 type of scaling)
    writer.Write(_margin)

    ' scale
    writer.Write(_scale)

    ' font
    writer.Write(_font)

    ' show mesh thickness
    writer.Write(_showText)

    ' render options
    If version < _CURRENT_BASE_VERSION Then
      ' The five blocks follow the type order readMeshOptions uses, BreakMesh included, because
      ' the reader expects it from version 4 on.
      writeMeshOptions(writer, AegisMesh.MeshType.Void)
      writeMeshOptions(writer, AegisMesh.MeshType.Contact)
      writeMeshOptions(writer, AegisMesh.MeshType.StopeOutline)
      writeMeshOptions(writer, AegisMesh.MeshType.Unspecified)
      'BreakMesh will still appear without the conditional styles.
      writeMeshOptions(writer, AegisMesh.MeshType.BreakMesh)
    End If


    ' Written unconditionally because every layout this method produces is at least version 3,
    ' where the reader expects the flag.
    writer.Write(_showScaleRatio)

    If version >= 5 Then
      writer.Write(_showReferenceLine)
      writer.Write(_ReferenceLineThickness)
      Dim colorWriter As New System.IO.BinaryWriter(outputStream)
      colorWriter.Write(_ReferenceLineColor)
    End If

    If version >= 6 Then
      writer.Write(CInt(_ReferenceLineStyle))
    End If
    If version >= 7 Then
      writer.Write(_showBlockModelSlice)
      ' legend
      writer.Write(_legend IsNot Nothing)
      If _legend IsNot Nothing Then
        _legend.Write(outputStream, saveAsReleaseVersion)
      End If

      writer.Write(_blockModelDisplayParameters IsNot Nothing)
      If _blockModelDisplayParameters IsNot Nothing Then
        _blockModelDisplayParameters.Write(outputStream, saveAsReleaseVersion)
      End If
    End If

    If version >= 8 Then
      writer.Write(_center)
    End If

    If version >= 9 Then
      writer.Write(UsePathReportStyle)
    End If

    ' Flushes the writer so every field has reached the output stream before the caller continues.
    writer.Flush()
  End Sub


  'The Sub below was used prior to Version 2021.3 it can not be removed because of the import of conditional styles. 
  Private Sub readMeshOptions(ByVal reader As System.IO.BinaryReader, ByVal type As AegisMesh.MeshType)
    ' read style
    Dim _color = reader.ReadColor()
    ' Each block holds a color, two booleans, a Single thickness and an Int32 dash style, in that
    ' order.
    Dim _visible = reader.ReadBoolean()
    Dim _useMeshReportStyle = reader.ReadBoolean()
    Dim _thickness = reader.ReadSingle()
    Dim _dashStyle = CType(reader.ReadInt32(), DashStyle)

    ' add conditional style
    Dim visible = (Not _useMeshReportStyle OrElse Not _visible)
    Dim style As PolygonStyle
    ' The slice is drawn as an outline only: transparent fill, the stored color, thickness and
    ' dash style, and an empty text label.
    style = New PolygonStyle(New FillStyle(Color.Transparent), New LineStyle2(_color, _thickness, _dashStyle), New TextLabel(String.Empty, New TextStyle()))
    ' One conditional style is added for the mesh type; visible is False only when both booleans
    ' read as True, and True in the other three cases.
    WireframeRenderSettings.ConditionalStyles.Add(New WireframeConditionalStyle(type, style, visible, _useMeshReportStyle))
  End Sub

  ''' <summary>
  ''' Takes the first conditional style whose criteria text is exactly "AegisMesh.Type = " plus the
  ''' type, falling back to the blank style, so a type without a style still writes a complete
  ''' five-field block and the layout stays aligned.
  ''' </summary>
  Private Sub writeMeshOptions(ByVal writer As System.IO.BinaryWriter, type As AegisMesh.MeshType)
    ' search for corresponding style
    Dim _result As WireframeConditionalStyle = WireframeRenderSettings.ConditionalStyles.FirstOrDefault(Function(x) x.Criteria = $"AegisMesh.Type = {type}")
    If _result Is Nothing Then _result = WireframeConditionalStyle.BlankStyle

    ' write style
    writer.Write(_result.SliceStyle.OverriddenPolygonStyle.OutlineColor)
    ' The WireframeStyle display-mode test and the slice visibility fill the two boolean positions
    ' that readMeshOptions reads after the color.
    writer.Write(_result.SliceStyle.PolygonDisplayMode = Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.WireframeRenderSettings.PolygonOptions.DisplayMode.WireframeStyle)
    writer.Write(_result.SliceVisible)
    writer.Write(_result.SliceStyle.OverriddenPolygonStyle.OutlineThickness)
    writer.Write(CInt(_result.SliceStyle.OverriddenPolygonStyle.OutlineStyle))
  End Sub
#End Region

#Region " PI Representant"

#Region "2D View / Renderer"

  ' 2D view starting with 2D API
  Protected Sub Setup2DView()
    ' Every setting is pushed before Scale is reassigned, so an automatic scale is computed only
    ' after the bounds and margins are in place.
    If Not _section2d Is Nothing Then
      ' properties
      _section2d.Bounds = New RectangleF(_location, _size)
      _section2d.DesiredScale = _scale
      _section2d.LeftMargin = _margin.Left
      _section2d.RightMargin = _margin.Right
      _section2d.TopMargin = _margin.Top
      _section2d.BottomMargin = _margin.Bottom
      _section2d.ShowScaleRatio = _showScaleRatio
      _section2d.ShowReferenceLine = _showReferenceLine
      _section2d.ReferenceLineColor = _ReferenceLineColor
      _section2d.ReferenceLineThickness = _ReferenceLineThickness
      _section2d.ReferenceLineStyle = _ReferenceLineStyle

      _section2d.Font = ScaledFont()
      _section2d.ShowText = _showText
      _section2d.ShowBlockModelSlice = _showBlockModelSlice
      If _project IsNot Nothing Then _section2d.BlockModel = _project.BlockModel
      _section2d.Legend = Legend
      _section2d.BlockModelDisplayParameters = _blockModelDisplayParameters
      ' Reassigning the same value has an effect only when it is 0: the setter then recomputes the
      ' best ratio for the renderer while _scale stays 0.
      Scale = _scale

      ViewportCenter = _center
      ' other
      SpecifyMeshes()
      UpdateMeshStyles()
      UpdatePolylineStyles()
      UpdatePointStyles()
      ApplyAutomaticCentering()
    End If
  End Sub

  ''' <summary>
  ''' Does nothing here; derived classes can override it to recenter at the end of Setup2DView.
  ''' </summary>
  Protected Overridable Sub ApplyAutomaticCentering()
  End Sub

  ''' <summary>
  ''' Default styles are blue, red and green solid outlines for void, contact and stope outline
  ''' meshes, a dotted orange outline for break meshes, and an invisible style for unspecified
  ''' meshes.
  ''' </summary>
  Private Sub InitializeMeshOptions()
    WireframeRenderSettings.ConditionalStyles.Add(New WireframeConditionalStyle(AegisMesh.MeshType.Void, Color.Blue, Drawing2D.DashStyle.Solid, True))
    WireframeRenderSettings.ConditionalStyles.Add(New WireframeConditionalStyle(AegisMesh.MeshType.Contact, Color.Red, Drawing2D.DashStyle.Solid, True))
    WireframeRenderSettings.ConditionalStyles.Add(New WireframeConditionalStyle(AegisMesh.MeshType.StopeOutline, Color.Green, Drawing2D.DashStyle.Solid, True))
    WireframeRenderSettings.ConditionalStyles.Add(New WireframeConditionalStyle(AegisMesh.MeshType.Unspecified, PolygonStyle.Invisible, True, False))
    WireframeRenderSettings.ConditionalStyles.Add(New WireframeConditionalStyle(AegisMesh.MeshType.BreakMesh, Color.Orange, Drawing2D.DashStyle.Dot, True))
    AttachMeshDisplaySettingsHandler()
  End Sub

  Protected Sub AttachMeshDisplaySettingsHandler()
    ' Removing before adding keeps exactly one subscription however often this is called, so one
    ' settings change triggers one restyle.
    RemoveHandler WireframeRenderSettings.PropertyChanged, AddressOf WireframeRenderSettingsChangedHandler
    AddHandler WireframeRenderSettings.PropertyChanged, AddressOf WireframeRenderSettingsChangedHandler
  End Sub

  Protected MustOverride ReadOnly Property WireframeRenderSettings As WireframeRenderSettings

  Protected Sub AttachPolylineDisplaySettingsHandler()
    ' Same remove-then-add pattern, for the path settings.
    RemoveHandler PolylineRenderSettings.PropertyChanged, AddressOf PolylineRenderSettingsChangedHandler
    AddHandler PolylineRenderSettings.PropertyChanged, AddressOf PolylineRenderSettingsChangedHandler
  End Sub

  Protected MustOverride ReadOnly Property PolylineRenderSettings As Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineRenderSettings

  Protected Sub AttachPointDisplaySettingsHandler()
    ' Same remove-then-add pattern, for the point settings.
    RemoveHandler PointRenderSettings.PropertyChanged, AddressOf PointRenderSettingsChangedHandler
    AddHandler PointRenderSettings.PropertyChanged, AddressOf PointRenderSettingsChangedHandler
  End Sub

  Protected MustOverride ReadOnly Property PointRenderSettings As Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.AnnotatedPointDisplaySettings

  Private Sub WireframeRenderSettingsChangedHandler(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
    ' Any change to the wireframe settings rebuilds all mesh styles, whichever property changed.
    UpdateMeshStyles()
  End Sub

  Private Sub PolylineRenderSettingsChangedHandler(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
    UpdatePolylineStyles()
  End Sub

  Private Sub PointRenderSettingsChangedHandler(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
    UpdatePointStyles()
  End Sub

#End Region

#Region "Properties and Items in the Properties Pane"
  Public Const PI_USE_PATH_REPORT_STYLE = "UsePathReportStyle"
  Private _UsePathReportStyle As Boolean
  ''' <summary>
  ''' The value is pushed to the renderer when it exists and is persisted from version 9; assigning
  ''' the current value raises no notification.
  ''' </summary>
  Public Overridable Property UsePathReportStyle() As Boolean
    Get
      Return _UsePathReportStyle
    End Get
    Set(value As Boolean)
      If _UsePathReportStyle = value Then Exit Property
      _UsePathReportStyle = value
      If _section2d IsNot Nothing Then
        _section2d.UsePathReportStyle = _UsePathReportStyle
      End If
      OnPropertyChanged(PI_USE_PATH_REPORT_STYLE)
    End Set
  End Property

#Region "Properties of the reference line"
  Public Const SHOW_REFERENCE_LINE_PROPERTY_IDENTIFIER = "ShowReferenceLine"
  Private _showReferenceLine As Boolean
  Public Property ShowReferenceLine() As Boolean
    Get
      Return _showReferenceLine
    End Get
    Set(ByVal value As Boolean)
      If _showReferenceLine = value Then Exit Property
      _showReferenceLine = value

      ' Without a renderer the jump goes straight to the notification; with one, Setup2DView
      ' reapplies every setting, not only this flag.
      If _section2d Is Nothing Then GoTo PropertyChanged
      _section2d.ShowReferenceLine = value
      Setup2DView()

PropertyChanged:
      OnPropertyChanged(SHOW_REFERENCE_LINE_PROPERTY_IDENTIFIER)
    End Set
  End Property

  Public Const REFERENCE_LINE_COLOR_PROPERTY_IDENTIFIER = "ReferenceLineColor"
  Private _ReferenceLineColor As Color
  Public Property ReferenceLineColor() As Color
    Get
      Return _ReferenceLineColor
    End Get
    Set(ByVal value As Color)
      If (_ReferenceLineColor <> value) Then
        _ReferenceLineColor = value
        If _section2d Is Nothing Then GoTo PropertyChanged
        ' Only the renderer's color is updated here, without a full Setup2DView.
        _section2d.ReferenceLineColor = value

PropertyChanged:
        OnPropertyChanged(REFERENCE_LINE_COLOR_PROPERTY_IDENTIFIER)
      End If
    End Set
  End Property

  Public Const REFERENCE_THICKNESS_PROPERTY_IDENTIFIER = "ReferenceLineThickness"
  Private _ReferenceLineThickness As Single
  Public Property ReferenceLineThickness() As Single
    Get
      Return _ReferenceLineThickness
    End Get
    Set(ByVal value As Single)
      ' Zero, negative and repeated thicknesses are ignored without notice; assigning 0 leaves a
      ' thickness of 1.5 unchanged and raises nothing.
      If value > 0 AndAlso _ReferenceLineThickness <> value Then
        _ReferenceLineThickness = value
        If _section2d Is Nothing = False Then Setup2DView()
        OnPropertyChanged(REFERENCE_THICKNESS_PROPERTY_IDENTIFIER)
      End If
    End Set
  End Property

  Public Const REFERENCE_LINE_STYLE_PROPERTY_IDENTIFIER = "ReferenceLineStyle"
  Private _ReferenceLineStyle As System.Drawing.Drawing2D.DashStyle
  Public Property ReferenceLineStyle() As System.Drawing.Drawing2D.DashStyle
    Get
      Return _ReferenceLineStyle
    End Get
    Set(ByVal value As System.Drawing.Drawing2D.DashStyle)
      ' This setter has no equality check, so each assignment raises a notification and, with a
      ' renderer, reruns Setup2DView.
      _ReferenceLineStyle = value
      If _section2d Is Nothing Then GoTo PropertyChanged
      Setup2DView()
PropertyChanged:
      OnPropertyChanged(REFERENCE_LINE_STYLE_PROPERTY_IDENTIFIER)
    End Set
  End Property
#End Region

  Public Const SHOW_BLOCK_MODEL_SLICE_PROPERTY_IDENTIFIER = "ShowBlockModelSlice"
  Private _showBlockModelSlice As Boolean
  Public Property ShowBlockModelSlice() As Boolean
    Get
      Return _showBlockModelSlice
    End Get
    Set(ByVal value As Boolean)
      If _showBlockModelSlice = value Then Exit Property
      ' Toggling the slice also ensures display parameters exist: a clone of the project's
      ' parameters when available, otherwise defaults. Both are assigned through the property so
      ' its change handler gets attached.
      _showBlockModelSlice = value
      If _section2d IsNot Nothing Then
        _section2d.ShowBlockModelSlice = _showBlockModelSlice
      End If
      If _blockModelDisplayParameters Is Nothing AndAlso _project IsNot Nothing AndAlso _project.BlockModelDisplayParameters IsNot Nothing Then BlockModelDisplayParameters = _project.BlockModelDisplayParameters.Clone()
      If _blockModelDisplayParameters Is Nothing Then BlockModelDisplayParameters = New UUBase.Common.Core.BlockModelDisplayParameters()
      If _section2d IsNot Nothing Then _section2d.BlockModelDisplayParameters = _blockModelDisplayParameters

      OnPropertyChanged(SHOW_BLOCK_MODEL_SLICE_PROPERTY_IDENTIFIER)
    End Set
  End Property
#Region "Properties and Items in the Properties Pane"

  Public Const MARGIN_PROPERTY_IDENTIFIER = "Margin"
  Protected _margin As Padding
  <Browsable(False)>
  Public Property Margin() As Padding
    Get
      Return _margin
    End Get
    Set(ByVal value As Padding)
      If _margin <> value Then
        ' The margins must leave room inside the item; with a width of 200, left 120 and right 90
        ' add up to 210 and the whole value is rejected silently.
        If value.Left + value.Right < Size.Width AndAlso value.Top + value.Bottom < Size.Height Then
          _margin = value
          If _section2d IsNot Nothing Then
            _section2d.LeftMargin = _margin.Left
            _section2d.RightMargin = _margin.Right
            _section2d.TopMargin = _margin.Top
            _section2d.BottomMargin = _margin.Bottom

            ' Changing margins switches to automatic scaling and recomputes the center, so a
            ' manually set scale is discarded.
            Scale = 0 'Automatic Scaling is used
            CalculateViewportCenter()
          End If
          OnPropertyChanged(MARGIN_PROPERTY_IDENTIFIER)
        End If
      End If
    End Set
  End Property

  Public Overloads Property Size() As Size
    Get
      Return MyBase.Size
    End Get
    Set(ByVal value As Size)
      ' UpdateScale recomputes the ratio only while scaling is automatic; a manual scale is kept
      ' when the item is resized.
      MyBase.Size = value
      UpdateScale()
    End Set
  End Property

  Private Sub CalculateBestScale()
    ' Nothing is computed without a renderer and viewport; the bounds are refreshed first so the
    ' viewport computes its ratio for the current location and size, and that ratio becomes the
    ' renderer's desired scale.
    If _section2d Is Nothing Then Exit Sub ' no need to calculate a scale before we know the size
    If _section2d.Viewport Is Nothing Then Exit Sub
    _section2d.Bounds = New RectangleF(_location, _size)
    _section2d.Viewport.ComputeScale()
    _section2d.DesiredScale = _section2d.Viewport.Ratio
    OnPropertyChanged("Scale")
  End Sub

  ' Use the same condition everywhere
  <Browsable(False)>
  Public ReadOnly Property AutomaticScaling As Boolean
    Get
      ' the empty section is not counted for automatic scaling. (otherwise the default template starts in manual mode)
      Return Scale = 0.0F
    End Get
  End Property

  Public Const SCALE_PROPERTY_IDENTIFIER = "Scale"
  Protected _scale As Single
  <TypeConverter(GetType(ScaleTypeConverter))>
  Public Property Scale() As Single
    Get
      Return _scale
    End Get
    Set(ByVal value As Single)
      ' Ignored when the value is NaN or no renderer exists.
      If Not Single.IsNaN(value) AndAlso _section2d IsNot Nothing Then

        ' calculate the scale if the user input was 0
        If value = 0 Then
          ' A value of 0 means automatic: the best ratio goes into the renderer while _scale
          ' itself stays 0, which is the state AutomaticScaling tests.
          CalculateBestScale()
        End If

        ' Changes smaller than 0.0001 count as no change; going from 500 to 500.00005 leaves
        ' _scale and the renderer untouched.
        If Math.Abs(value - _scale) >= 0.0001 Then
          _scale = value
          _section2d.DesiredScale = _scale
          OnPropertyChanged("Scale")
        End If
      End If
    End Set
  End Property

  Public Const SHOW_SCALE_RATIO_PROPERTY_IDENTIFIER = "ShowScaleRatio"
  Private _showScaleRatio As Boolean
  Public Property ShowScaleRatio As Boolean
    Get
      Return _showScaleRatio
    End Get
    Set(ByVal value As Boolean)
      If _showScaleRatio = value Then Exit Property
      _showScaleRatio = value
      If _section2d IsNot Nothing Then
        _section2d.ShowScaleRatio = _showScaleRatio
      End If
      OnPropertyChanged(SHOW_SCALE_RATIO_PROPERTY_IDENTIFIER)
    End Set
  End Property
#End Region

#Region " Legend "
  Public Const LEGEND_PROPERTY_IDENTIFIER = "Legend"
  Private _legend As Legend

  <TypeConverter(GetType(LegendTypeConverter))>
  <Editor(GetType(LegendTypeEditor), GetType(UITypeEditor))>
  Public Property Legend As Legend
    Get
      ' The first read without a legend takes a clone of the project legend, so later edits stay
      ' local to this item; it stays Nothing when the project has no legend.
      If _legend Is Nothing And Not _project Is Nothing AndAlso Not _project.Legend Is Nothing Then _legend = _project.Legend.Clone()
      Return _legend
    End Get
    Set(value As Legend)
      ' Compared by reference, so assigning the same object again does nothing.
      If _legend IsNot value Then
        _legend = value
        If _section2d IsNot Nothing Then _section2d.Legend = _legend
        OnPropertyChanged(LEGEND_PROPERTY_IDENTIFIER)
      End If
    End Set
  End Property
#End Region

  <Browsable(False)>
  Public Property Inserted As Boolean
    Get
      ' Backed by _itemInserted, which derived classes can reach directly; it becomes True once
      ' Initialize or ReadFromStream has run.
      Return _itemInserted
    End Get
    Set(value As Boolean)
      _itemInserted = value
    End Set
  End Property

  <Browsable(False)>
  Public ReadOnly Property Viewport As Viewport2D
    Get
      If _section2d Is Nothing Then Return Nothing
      Return _section2d.Viewport
    End Get
  End Property

  Protected _itemInserted As Boolean

  Public Const CENTER_PROPERTY_IDENTIFIER = "Center"
  Private _center As PointF
  <TypeConverter(GetType(PointFTypeConverter))>
  Public Overridable Property Center As PointF
    Get
      Return _center
    End Get
    Set(value As PointF)
      ' A center with NaN in either coordinate is rejected whole; an accepted center moves the
      ' renderer's viewport at once.
      If Not Single.IsNaN(value.X) AndAlso Not Single.IsNaN(value.Y) Then
        _center = value
        ViewportCenter = _center
        OnPropertyChanged(CENTER_PROPERTY_IDENTIFIER)
      End If
    End Set
  End Property

  <Browsable(False)>
  Public Property ViewportCenter As PointF
    Get
      ' Without a renderer the center reads as the origin.
      If _section2d IsNot Nothing Then
        Return _section2d.Viewport.Center
      Else
        Return New PointF()
      End If
    End Get
    Set(value As PointF)
      If _section2d IsNot Nothing Then
        ' Reads the viewport, changes its center and assigns it back, which carries the change
        ' through even if Viewport2D is a value type.
        Dim viewport2D = _section2d.Viewport
        viewport2D.Center = value
        _section2d.Viewport = viewport2D
      End If
    End Set
  End Property

  Public Const BLOCK_MODEL_DISPLAY_PARAMETERS_PROPERTY_IDENTIFIER = "BlockModelDisplayParameters"
  Private _blockModelDisplayParameters As BlockModelDisplayParameters
  Public Property BlockModelDisplayParameters As BlockModelDisplayParameters
    Get
      Return _blockModelDisplayParameters
    End Get
    Set(value As BlockModelDisplayParameters)
      ' The change handler moves from the old object to the new one, so edits on a replaced
      ' instance no longer clear the slice; the new object also gets the block model's value
      ' descriptions when the project has a block model.
      If _blockModelDisplayParameters IsNot value Then
        If _blockModelDisplayParameters IsNot Nothing Then
          RemoveHandler _blockModelDisplayParameters.PropertyChanged, AddressOf blockModelDisplayParametesPropertyHandler
        End If
        _blockModelDisplayParameters = value
        If _blockModelDisplayParameters IsNot Nothing Then
          AddHandler _blockModelDisplayParameters.PropertyChanged, AddressOf blockModelDisplayParametesPropertyHandler
          If _project IsNot Nothing AndAlso _project.BlockModel IsNot Nothing Then _blockModelDisplayParameters.setValueDescriptions(_project.BlockModel.ValueDescriptions)
        End If
        If _section2d IsNot Nothing Then
          _section2d.BlockModelDisplayParameters = _blockModelDisplayParameters
        End If
        OnPropertyChanged("BlockModelDisplayParameters")
      End If
    End Set
  End Property

  Public Const PANNING_PROPERTY_IDENTIFIER = "PanningEnabled"
  Private _enablePanning As Boolean
  <Browsable(False)>
  Public Property EnablePanning As Boolean
    Get
      Return _enablePanning
    End Get
    Set(ByVal value As Boolean)
      ' Raises a notification on every assignment, even when the value does not change.
      _enablePanning = value
      OnPropertyChanged(PANNING_PROPERTY_IDENTIFIER)
    End Set
  End Property

  Public Const FONT_PROPERTY_IDENTIFIER = "Font"
  Protected _font As Font
  Protected _fontScale As Single


  Public Property Font As Font
    Get
      Return _font
    End Get
    Set(ByVal value As Font)
      ' Compared by reference; the renderer receives a new font sized by the current font scale
      ' factor, not the stored instance.
      If _font IsNot value Then
        _font = value
        If _section2d IsNot Nothing Then
          _section2d.Font = ScaledFont()
        End If
        OnPropertyChanged(FONT_PROPERTY_IDENTIFIER) ' relayout
      End If
    End Set
  End Property
#End Region

#Region "Property Settings"

  ''' <summary>
  ''' Registers display names, descriptions and categories for the property grid, keyed by the same
  ''' identifier constants the setters pass to OnPropertyChanged.
  ''' </summary>
  Protected Overrides Sub buildPropertySettingsList()
    MyBase.buildPropertySettingsList()
    Dim mop As PropertySettings = Nothing

    mop = New PropertySettings(SHOW_REFERENCE_LINE_PROPERTY_IDENTIFIER)
    mop.DisplayName = My.Resources.UI_Strings.str_Show_Reference_Line
    mop.Description = My.Resources.UI_Strings.str_Display_the_reference_line_through
    mop.Category = My.Resources.UI_Strings.str_Drawing_Reference_Line
    _propertySettingsList.Add(mop)

    mop = New PropertySettings(REFERENCE_LINE_COLOR_PROPERTY_IDENTIFIER)
    mop.DisplayName = My.Resources.UI_Strings.str_Reference_Line_Color
    mop.Description = ""
    mop.Category = My.Resources.UI_Strings.str_Drawing_Reference_Line
    _propertySettingsList.Add(mop)

    mop = New PropertySettings(REFERENCE_THICKNESS_PROPERTY_IDENTIFIER)
    mop.DisplayName = My.Resources.UI_Strings.str_Reference_Line_Thickness
    mop.Description = ""
    mop.Category = My.Resources.UI_Strings.str_Drawing_Reference_Line
    _propertySettingsList.Add(mop)

    mop = New PropertySettings(REFERENCE_LINE_STYLE_PROPERTY_IDENTIFIER)
    mop.DisplayName = My.Resources.UI_Strings.str_Reference_Line_Style
    mop.Description = ""

    mop.Category = My.Resources.UI_Strings.str_Drawing_Reference_Line
    _propertySettingsList.Add(mop)

    mop = New PropertySettings(PI_USE_PATH_REPORT_STYLE)
    mop.DisplayName = My.Resources.UI_Strings.str_Use_Path_Report_Style
    mop.Description = My.Resources.UI_Strings.str_Overrides_the_stles_for_the_reference
    mop.Category = My.Resources.UI_Strings.str_Drawing_Reference_Line
    _propertySettingsList.Add(mop)

    mop = New PropertySettings(SHOW_BLOCK_MODEL_SLICE_PROPERTY_IDENTIFIER)
    mop.DisplayName = My.Resources.UI_Strings.str_Show_Block_Model_Slice
    mop.Description = ""
    mop.Category = My.Resources.UI_Strings.str_Block_Model
    _propertySettingsList.Add(mop)

    mop = New PropertySettings(SCALE_PROPERTY_IDENTIFIER)
    mop.DisplayName = My.Resources.UI_Strings.str_Drawing_Scale1
    mop.Description = ""
    mop.Category = My.Resources.UI_Strings.str_Scale1
    _propertySettingsList.Add(mop)

    mop = New PropertySettings(SHOW_SCALE_RATIO_PROPERTY_IDENTIFIER)
    mop.DisplayName = My.Resources.UI_Strings.str_Show_Scale_Ratio
    mop.Description = ""
    mop.Category = My.Resources.UI_Strings.str_Scale1
    _propertySettingsList.Add(mop)

    mop = New PropertySettings(LEGEND_PROPERTY_IDENTIFIER)
    mop.DisplayName = My.Resources.UI_Strings.str_Legend
    mop.Category = My.Resources.UI_Strings.str_Block_Model
    _propertySettingsList.Add(mop)


    mop = New PropertySettings(CENTER_PROPERTY_IDENTIFIER)
    mop.DisplayName = My.Resources.UI_Strings.str_Center
    mop.Description = My.Resources.UI_Strings.str_Change_the_center_coordinate_of_the
    mop.Category = My.Resources.UI_Strings.str_Drawing
    _propertySettingsList.Add(mop)

    mop = New PropertySettings(BLOCK_MODEL_DISPLAY_PARAMETERS_PROPERTY_IDENTIFIER)

    mop.DisplayName = My.Resources.UI_Strings.str_Block_Model_Display_Parameters
    mop.Description = ""
    mop.Category = My.Resources.UI_Strings.str_Block_Model
    _propertySettingsList.Add(mop)

    ' Entries with an empty identifier carry only a display name, without a category or
    ' description.
    mop = New PropertySettings("")
    mop.DisplayName = My.Resources.UI_Strings.str_Block_Model_Field
    _propertySettingsList.Add(mop)

    mop = New PropertySettings("")
    mop.DisplayName = My.Resources.UI_Strings.str_Fill_Opacity
    _propertySettingsList.Add(mop)

    mop = New PropertySettings("")
    mop.DisplayName = My.Resources.UI_Strings.str_Inset
    _propertySettingsList.Add(mop)

    mop = New PropertySettings("")
    mop.DisplayName = My.Resources.UI_Strings.str_Inset_is_Absolute
    _propertySettingsList.Add(mop)

    mop = New PropertySettings("")
    mop.DisplayName = My.Resources.UI_Strings.str_Line_Opacity
    _propertySettingsList.Add(mop)

    mop = New PropertySettings("")
    mop.DisplayName = My.Resources.UI_Strings.str_Show_Values
    _propertySettingsList.Add(mop)

    mop = New PropertySettings(FONT_PROPERTY_IDENTIFIER)
    mop.DisplayName = My.Resources.UI_Strings.str_Font
    mop.Category = My.Resources.UI_Strings.str_Appearance
    _propertySettingsList.Add(mop)

    ' The MeshRenderingOptions identifiers label the properties of the nested mesh option objects.
    mop = New PropertySettings(MeshRenderingOptions.VISIBLE_PROPERTY_IDENTIFIER)
    mop.DisplayName = My.Resources.UI_Strings.str_Visible
    _propertySettingsList.Add(mop)

    mop = New PropertySettings(MeshRenderingOptions.USE_MESH_REPORT_STYLE_PROPERTY_IDENTIFIER)
    mop.DisplayName = My.Resources.UI_Strings.str_Use_Mesh_Report_Style
    mop.Description = My.Resources.UI_Strings.str_Display_the_mesh_slice_as_defined_in
    _propertySettingsList.Add(mop)

    mop = New PropertySettings(MeshRenderingOptions.COLOR_PROPERTY_IDENTIFIER)
    mop.DisplayName = My.Resources.UI_Strings.str_Color
    _propertySettingsList.Add(mop)

    mop = New PropertySettings(MeshRenderingOptions.THICKNESS_PROPERTY_IDENTIFIER)
    mop.DisplayName = My.Resources.UI_Strings.str_Thickness
    _propertySettingsList.Add(mop)

    mop = New PropertySettings(MeshRenderingOptions.DASH_STYLE_PROPERTY_IDENTIFIER)
    mop.DisplayName = My.Resources.UI_Strings.str_Dash_Style
    _propertySettingsList.Add(mop)
  End Sub

#End Region

#Region "Functions"

  ''' <summary>
  ''' Lets the viewport compute its center and stores it through Center, which also pushes it back
  ''' to the viewport; the center notification is raised twice, once by that setter and once here.
  ''' </summary>
  Public Sub CalculateViewportCenter()
    If Viewport Is Nothing Then Exit Sub
    Viewport.ComputeCenter()
    Center = Viewport.Center
    OnPropertyChanged(CENTER_PROPERTY_IDENTIFIER)
  End Sub

  Public Sub blockModelDisplayParametesPropertyHandler(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
    ' Any change to the parameters drops the renderer's block model slice, and the item reports
    ' its parameters as changed.
    If _section2d IsNot Nothing Then _section2d.ClearBlockModelSlice()
    OnPropertyChanged("BlockModelDisplayParameters")
  End Sub
  ''' <summary>
  ''' After a context change the meshes are collected again and the value descriptions are refreshed
  ''' from the current block model.
  ''' </summary>
  Protected Overrides Sub ContextChanged()
    MyBase.ContextChanged()
    SpecifyMeshes()

    If _blockModelDisplayParameters IsNot Nothing AndAlso _project IsNot Nothing AndAlso _project.BlockModel IsNot Nothing Then
      _blockModelDisplayParameters.setValueDescriptions(_project.BlockModel.ValueDescriptions)
    End If

  End Sub

  Protected Overridable Function GetPoints() As List(Of calmeZo.Aegis.UI.Assets.PointAsset)
    ' Returns an empty list without a renderer or project.
    If _section2d Is Nothing OrElse _project Is Nothing Then
      Return New List(Of calmeZo.Aegis.UI.Assets.PointAsset)()
    End If

    ' filter out points that are not on the section plane
    Return _project.PointAssets.Where(Function(p As calmeZo.Aegis.UI.Assets.PointAsset) _section2d.Plane.distanceTo(New Point3(p.PointX, p.PointY, p.PointZ)) <= PointRenderSettings.DistanceFromPlane).ToList
  End Function

  Protected Overridable Function GetMeshes() As List(Of Mesh)
    ' Returns Nothing, not an empty list, when the renderer or project is missing; SpecifyMeshes
    ' relies on that to leave the renderer's meshes untouched.
    If _section2d Is Nothing OrElse _project Is Nothing Then Return Nothing

    Dim meshes As New List(Of Mesh)

    meshes.AddRange(_project.GetAllMeshesOfType(AegisMesh.MeshType.Void))
    meshes.AddRange(_project.GetAllMeshesOfType(AegisMesh.MeshType.Contact))
    meshes.AddRange(_project.GetAllMeshesOfType(AegisMesh.MeshType.StopeOutline))
    meshes.AddRange(_project.GetAllMeshesOfType(AegisMesh.MeshType.Unspecified))

    Dim BreakMeshes As New List(Of CADMesh)

    ' A blast's own break mesh takes priority; only without one is the ring set's scenario
    ' searched.
    If Not _blast Is Nothing AndAlso Not _blast.BreakMesh Is Nothing Then
      BreakMeshes.Add(_blast.BreakMesh)
    ElseIf Not _ringSet Is Nothing Then
      'Should never occur since the break mesh box only for one blast or ring set is available... but keeping it for now.
      For Each scenarioBlast In _ringSet.Scenario.Blasts
        If Not scenarioBlast Is Nothing AndAlso Not scenarioBlast.BreakMesh Is Nothing Then
          ' A scenario blast's break mesh is taken only when the blast shares at least one ring
          ' entity with this ring set.
          If scenarioBlast.RingEntities.Intersect(_ringSet.RingEntities).Count() > 0 Then
            BreakMeshes.Add(scenarioBlast.BreakMesh)
          End If
        End If
      Next
    End If

    For Each BreakMesh As CADMesh In BreakMeshes
      meshes.Add(BreakMesh)
    Next

    Return meshes
  End Function

  Protected Overridable Function GetPolylines() As List(Of AegisPath)
    If _section2d Is Nothing OrElse _project Is Nothing Then Return New List(Of AegisPath)()

    Return _project.GetProjectPaths().ToList()
  End Function

  Protected Sub SpecifyMeshes()
    Dim Meshes = GetMeshes()
    ' The Nothing check also covers a missing renderer, because GetMeshes returns Nothing in that
    ' case before _section2d is used.
    If Meshes Is Nothing Then Exit Sub
    _section2d.Meshes = Meshes
  End Sub

  Private Function GetUpdatedMeshStyles() As Dictionary(Of Mesh, PolygonStyle)
    Dim Styles As New Dictionary(Of Mesh, PolygonStyle)
    ' Styles are resolved for every project mesh by matching it against the conditional styles,
    ' not only for the meshes handed to the renderer.
    Dim StyleElements = Aegis.Criteria.AegisMeshCriteriaFilter.CreateStyleDictionary(_project.GetAllMeshes(), WireframeRenderSettings.ConditionalStyles)
    For Each StyleElement In StyleElements
      ' Hidden slices get the invisible style; OverrideStyle mode uses the overridden style (the
      ' style the settings' editors edit in that mode), the other mode the mesh's own ReportStyle.
      Dim PolyStyle As PolygonStyle = If(StyleElement.Value.SliceVisible,
                        If(StyleElement.Value.SliceStyle.PolygonDisplayMode = Settings.New_Project_Settings.Misc._Settings_Objects.WireframeRenderSettings.PolygonOptions.DisplayMode.OverrideStyle,
                           StyleElement.Value.SliceStyle.OverriddenPolygonStyle,
                           StyleElement.Key.ReportStyle),
                        PolygonStyle.Invisible)

      ' Indexer assignment overwrites a repeated key instead of throwing.
      Styles(StyleElement.Key) = PolyStyle
    Next
    Return Styles
  End Function

  Private Function GetUpdatedPolylineStyles() As Dictionary(Of AegisPath, LineStyle2)
    Dim Styles As New Dictionary(Of AegisPath, LineStyle2)

    Dim styleElements = Aegis.Criteria.AegisPolylineCriteriaFilter.CreatePolylineStyleDictionary(_project.GetProjectPaths, PolylineRenderSettings.ConditionalStyles)
    For Each _styleElement In styleElements

      ' Same rule as for meshes: hidden paths are invisible, OverrideStyle mode uses the
      ' overridden style, otherwise the path's ReportStyle.
      Dim _polyStyle As LineStyle2 = If(_styleElement.Value.Visible,
                        If(_styleElement.Value.Style.PolylineDisplayMode = Settings.New_Project_Settings.Misc._Settings_Objects.WireframeRenderSettings.PolylineOptions.DisplayMode.OverrideStyle,
                           _styleElement.Value.Style.OverriddenPolylineStyle,
                           _styleElement.Key.ReportStyle),
                        LineStyle2.Invisible)

      ' Indexer assignment, so a path appearing twice keeps its last resolved style.
      Styles(_styleElement.Key) = _polyStyle
    Next
    Return Styles
  End Function

  Private Function GetUpdatedPointStyles() As Dictionary(Of calmeZo.Aegis.UI.Assets.PointAsset, PointStyle)
    Dim _styles As New Dictionary(Of calmeZo.Aegis.UI.Assets.PointAsset, PointStyle)

    Dim styleElements = Aegis.Criteria.PointCriteriaFilter.CreatePointStyleDictionary(GetPoints, PointRenderSettings.ConditionalStyles)
    For Each _styleElement In styleElements
      ' Only points near the section plane are styled, using the overridden style in OverrideStyle
      ' mode and otherwise the point's ReportDisplayStyle.
      Dim _pointStyle = If(_styleElement.Value.Visible,
                        If(_styleElement.Value.Style.PointDisplayMode = Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.PointOptions.DisplayMode.OverrideStyle,
                           _styleElement.Value.Style.OverriddenPointStyle,
                           _styleElement.Key.ReportDisplayStyle),
                        PointStyle.Invisible)
      ' Each point near the plane ends up with exactly one entry; a repeated key keeps its last
      ' style.
      _styles(_styleElement.Key) = _pointStyle
    Next
    Return _styles
  End Function

  ''' <summary>
  ''' Each Update method needs both the project and the renderer, and it replaces the renderer's
  ''' style dictionary wholesale instead of patching it.
  ''' </summary>
  Protected Sub UpdateMeshStyles()
    If _project Is Nothing Then Exit Sub
    If _section2d Is Nothing Then Exit Sub

    _section2d.MeshStyles = GetUpdatedMeshStyles()
  End Sub

  Protected Sub UpdatePolylineStyles()
    If _project Is Nothing Then Exit Sub
    If _section2d Is Nothing Then Exit Sub

    _section2d.PolylineStyles = GetUpdatedPolylineStyles()
  End Sub

  Protected Sub UpdatePointStyles()
    If _project Is Nothing Then Exit Sub
    If _section2d Is Nothing Then Exit Sub

    _section2d.PointStyles = GetUpdatedPointStyles()
  End Sub

  Public Overrides Sub Draw(ByVal g As System.Drawing.Graphics)
    MyBase.Draw(g)

    ' Without a renderer, a red rectangle with both diagonals marks the item's area.
    If _section2d Is Nothing Then
      g.DrawSafeRectangle(Pens.Red, New Rectangle(_location, _size))
      g.DrawSafeLine(Pens.Red, _location, New Point(_location.X + Size.Width, _location.Y + Size.Height))
      g.DrawSafeLine(Pens.Red, New Point(_location.X + Size.Width, _location.Y), New Point(_location.X, _location.Y + Size.Height))
    Else
      ' Background first and border last, so the border stays on top of the section; bounds are
      ' refreshed on every draw in case the item moved or was resized.
      DrawBackground(g)
      _section2d.Bounds = New RectangleF(_location, _size)
      _section2d.Draw(g, True)
      DrawBorder(g)
    End If

  End Sub

  Public Sub Initialize()
    ' Runs once for a freshly inserted item; loaded items are already marked Inserted, so their
    ' stored scale and center stay as read.
    If Inserted Then Exit Sub

    ' apply automatic scaling. In the unlikely scenario that the user had specified a scale for the empty section make sure to set it to automatic scaling prior to centering
    Inserted = True
    Scale = 0.0F
    CalculateViewportCenter()

    ' by default, disable panning. users should explicitly click and activate the panning mode
    EnablePanning = False

  End Sub

  Public Sub UpdateScale()
    ' Reasserts automatic scaling so the ratio follows the new size; a manual scale is left alone.
    If AutomaticScaling Then Scale = 0.0F
  End Sub

  Private Function ScaledFont() As Font
    ' Builds a new Font with the size multiplied by _fontScale and every other attribute copied; a
    ' 10-point font at factor 1.5 becomes 15 points.
    Return New Font(Font.FontFamily, Font.Size * _fontScale, Font.Style, Font.Unit, Font.GdiCharSet, Font.GdiVerticalFont)
  End Function

  Public Overridable Sub ScaleFont(ByVal factor As Single) Implements IDrawsStringItem.ScaleFont
    ' Ignored without a renderer; with one, a new scaled font is built only when the factor
    ' actually changes.
    If _section2d Is Nothing Then Exit Sub

    If _fontScale <> factor Then
      _fontScale = factor
      _section2d.Font = ScaledFont()
    End If
  End Sub


#End Region

  ''' <summary>
  ''' Holds one mesh type's visibility, report-style flag, color, thickness and dash style; each
  ''' setter raises PropertyChanged with its own identifier only when the value actually changes.
  ''' </summary>
  <TypeConverter(GetType(GenericTypeConverter(Of MeshRenderingOptions)))>
  Public Class MeshRenderingOptions : Implements System.ComponentModel.INotifyPropertyChanged

#Region "Properties"

    Public Const VISIBLE_PROPERTY_IDENTIFIER = "Visible"
    Private _visible As Boolean
    Public Property Visible() As Boolean
      Get
        Return _visible
      End Get
      Set(ByVal value As Boolean)
        If _visible <> value Then
          _visible = value
          RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(VISIBLE_PROPERTY_IDENTIFIER))
        End If
      End Set
    End Property

    Public Const USE_MESH_REPORT_STYLE_PROPERTY_IDENTIFIER = "UseMeshReportStyle"
    Private _useMeshReportStyle As Boolean
    Public Property UseMeshReportStyle() As Boolean
      Get
        Return _useMeshReportStyle
      End Get
      Set(ByVal value As Boolean)
        If _useMeshReportStyle <> value Then
          _useMeshReportStyle = value
          RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(USE_MESH_REPORT_STYLE_PROPERTY_IDENTIFIER))
        End If
      End Set
    End Property

    Public Const COLOR_PROPERTY_IDENTIFIER = "Color"
    Private _color As Color
    Public Property Color() As Color
      Get
        Return _color
      End Get
      Set(ByVal value As Color)
        If _color <> value Then
          _color = value
          RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(COLOR_PROPERTY_IDENTIFIER))
        End If
      End Set
    End Property

    Public Const THICKNESS_PROPERTY_IDENTIFIER = "Thickness"
    Private _thickness As Single
    Public Property Thickness() As Single
      Get
        Return _thickness
      End Get
      Set(ByVal value As Single)
        If _thickness <> value Then
          _thickness = value
          RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(THICKNESS_PROPERTY_IDENTIFIER))
        End If
      End Set
    End Property

    Public Const DASH_STYLE_PROPERTY_IDENTIFIER = "DashStyle"
    Private _dashStyle As DashStyle
    Public Property DashStyle() As DashStyle
      Get
        Return _dashStyle
      End Get
      Set(ByVal value As DashStyle)
        If _dashStyle <> value Then
          _dashStyle = value
          RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(DASH_STYLE_PROPERTY_IDENTIFIER))
        End If
      End Set
    End Property

#End Region

#Region "Functions"

    Public Overrides Function ToString() As String
      ' Gives the object a fixed localized label whenever it is displayed as text.
      Return My.Resources.UI_Strings.str_Mesh_Options
    End Function

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

#End Region

  End Class

#End Region

End Class
