' Defines a drawable line report item: an ordered list of points drawn as a polyline in a chosen
' color, thickness and dash style, with optional arrow caps at either end and a lock flag. Each
' property setter ignores a value equal to the current one and otherwise raises PropertyChanged
' with the same identifier string that names its PropertySettings entry. The stream constructor
' runs the default constructor first, so defaults, the style object and the settings list exist
' before ReadFromStream overwrites them. ReadFromStream and writeToStream share one field order
' and must change together. Most IReportItem inputs, such as page, project or scenario, are
' accepted and ignored.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports DevComponents.DotNetBar
Imports calmeZo.Utilities.Serialization.Binary
Imports UUBase
Imports UUBase.Common
Imports UUBase.Common.TypeConversion

Public Class LineReportItem
    Implements ILinearReportItem

#Region "Fields"
    ''' <summary>
    ''' The identifier strings below are used as keys for the editor's PropertySettings entries, and
    ''' most are also the names passed to OnPropertyChanged, so renaming one affects both.
    ''' </summary>
    Public Const LINE_STYLE_PROPERTY_IDENTIFIER As String = "LineStyle"
    Protected _lineStyle As LineStyleOptions
    Protected _startarrow As Boolean
    Public Const PI_STARTARROW As String = "StartArrow"
    ''' <summary>
    ''' Public field, so writing it directly skips the non-negative check and the change event; it
    ''' stays 0 until set or read from a version 3 stream.
    ''' </summary>
    Public _StartArrowSize As Single
    Public Const START_ARROW_SIZE_PROPERTY_IDENTIFIER As String = "StartArrowSize"
    Protected _endarrow As Boolean
    Public Const PI_ENDARROW As String = "EndArrow"
    Public _EndArrowSize As Single
    Public Const END_ARROW_SIZE_PROPERTY_IDENTIFIER As String = "EndArrowSize"
    Public Const PI_POINTS As String = "Points"
    Protected _points As Collections.ObjectModel.ObservableCollection(Of PointF)
    Public Const PROPERTY_SETTINGS_LIST_PROPERTY_IDENTIFIER As String = "PropertySettingsList"
    Protected _propertySettingsList As List(Of PropertySettings)
    ''' <summary>
    ''' Written first by writeToStream and checked on read; streams below version 2 have no lock
    ''' flag and streams below version 3 have no arrow fields, so raising this needs a matching
    ''' branch in ReadFromStream.
    ''' </summary>
    Private _currentVersion As Integer = 3
#End Region

    ''' <summary>A black line of width 1 with no points yet and no arrows, and the properties the editor shows.</summary>
    Public Sub New()
        ' Thickness 1 and a solid dash are the defaults kept for any field a stream does not
        ' supply.
        _lineStyle = New LineStyleOptions() With {.Color = Color.Black, .Thickness = 1, .DashStyle = DashStyle.Solid}
        _points = New Collections.ObjectModel.ObservableCollection(Of PointF)
        _propertySettingsList = New List(Of PropertySettings)
        buildPropertySettingsList()
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        ' Runs first so _points, _lineStyle and the settings list exist before reading; because
        ' ReadFromStream is Overridable, a derived override runs here before the derived
        ' constructor body.
        Me.New()
        ReadFromStream(inputStream)
    End Sub

#Region "Public Fields"

    ''' <summary>
    ''' Names the LockedLocation setting and event; PI_ITEM_NAME is used only for the read-only
    ''' ItemName entry.
    ''' </summary>
    Public Const PI_LOCKED As String = "LockedLocation"
    Protected _locked As Boolean
    Public Const PI_ITEM_NAME As String = "ItemName"

#End Region


#Region "Public Properties"

    ''' <summary>
    ''' The options object cannot be replaced, but its members can be changed; their changes raise
    ''' the options object's own event, and nothing in this class relays them to this item's
    ''' PropertyChanged.
    ''' </summary>
    Public ReadOnly Property LineStyle As LineStyleOptions
        Get
            Return _lineStyle
        End Get
    End Property

    Public Property StartArrow As Boolean
        Get
            Return _startarrow
        End Get
        Set(value As Boolean)
            Dim self As LineReportItem = Me
            If self._startarrow = value Then Return
            self._startarrow = value
            self.OnPropertyChanged(PI_STARTARROW)
        End Set
    End Property

    Public Property StartArrowSize As Single
        Get
            Return _StartArrowSize
        End Get
        Set(value As Single)
            Dim self As LineReportItem = Me
            ' Not (value >= 0) rejects negative values and also NaN, since every comparison with
            ' NaN is false; for example, -1 or Single.NaN leaves the size unchanged and raises no
            ' event.
            If self._StartArrowSize = value OrElse Not (value >= 0) Then Return

            self._StartArrowSize = value
            self.OnPropertyChanged(START_ARROW_SIZE_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property EndArrow As Boolean
        Get
            Return _endarrow
        End Get
        Set(value As Boolean)
            Dim self As LineReportItem = Me
            If self._endarrow = value Then Return
            self._endarrow = value
            self.OnPropertyChanged(PI_ENDARROW)
        End Set
    End Property

    Public Property EndArrowSize As Single
        Get
            Return _EndArrowSize
        End Get
        Set(value As Single)
            Dim self As LineReportItem = Me
            If self._EndArrowSize = value OrElse Not (value >= 0) Then Return
            self._EndArrowSize = value
            self.OnPropertyChanged(END_ARROW_SIZE_PROPERTY_IDENTIFIER)
        End Set
    End Property

#End Region

#Region "Protected Methods"

    ''' <summary>
    ''' Adds nine entries, in the order the editor receives them; the three style entries use the
    ''' LineStyleOptions identifiers and set only a display name. Because it is Overridable and
    ''' called from the constructor, a derived override runs before the derived class's own fields
    ''' are initialized.
    ''' </summary>
    Protected Overridable Sub buildPropertySettingsList()
        Dim stylePS As New PropertySettings(LINE_STYLE_PROPERTY_IDENTIFIER)
        With stylePS
            .DisplayName = My.Resources.UI_Strings.str_Line_Style
            .Category = My.Resources.UI_Strings.str_Appearance
        End With

        _propertySettingsList.Add(stylePS)

        Dim locked As New PropertySettings(PI_LOCKED)
        With locked
            .DisplayName = My.Resources.UI_Strings.str_Locked
            .Description = My.Resources.UI_Strings.str_Locks_the_item_from_having_its_size_or
            .Category = My.Resources.UI_Strings.str_Layout
        End With

        _propertySettingsList.Add(locked)

        Dim itemNamePs As New PropertySettings(PI_ITEM_NAME)
        With itemNamePs
            .DisplayName = My.Resources.UI_Strings.str_Item_Name
            .Description = My.Resources.UI_Strings.str_The_type_of_item_currently_selected
            .Category = My.Resources.UI_Strings.str_Name4
            ' ItemName has only a getter, so its entry cannot be edited.
            .[ReadOnly] = True
        End With

        _propertySettingsList.Add(itemNamePs)

        Dim startArrowPs As New PropertySettings(PI_STARTARROW)
        With startArrowPs
            .DisplayName = My.Resources.UI_Strings.str_Start_Arrow
            .Description = My.Resources.UI_Strings.str_Enable_the_arrow_cap_on_the_start_of_the
            .Category = My.Resources.UI_Strings.str_Appearance
        End With

        _propertySettingsList.Add(startArrowPs)

        Dim endArrowPs As New PropertySettings(PI_ENDARROW)
        With endArrowPs
            .DisplayName = My.Resources.UI_Strings.str_End_Arrow
            .Description = My.Resources.UI_Strings.str_Enable_the_arrow_cap_on_the_end_of_the
            .Category = My.Resources.UI_Strings.str_Appearance
        End With

        _propertySettingsList.Add(endArrowPs)

        Dim startArrowSizePs As New PropertySettings(START_ARROW_SIZE_PROPERTY_IDENTIFIER)
        With startArrowSizePs
            .DisplayName = My.Resources.UI_Strings.str_Start_Arrow_Size
            .Description = My.Resources.UI_Strings.str_The_size_of_the_arrow_head_at_the
            .Category = My.Resources.UI_Strings.str_Appearance
        End With

        _propertySettingsList.Add(startArrowSizePs)

        Dim endArrowSizePs As New PropertySettings(END_ARROW_SIZE_PROPERTY_IDENTIFIER)

        With endArrowSizePs
            .DisplayName = My.Resources.UI_Strings.str_End_Arrow_Size
            .Description = My.Resources.UI_Strings.str_The_size_of_the_arrow_head_at_the_ending
            .Category = My.Resources.UI_Strings.str_Appearance
        End With

        _propertySettingsList.Add(endArrowSizePs)

        Dim colorPs As New PropertySettings(LineStyleOptions.COLOR_PROPERTY_IDENTIFIER)
        With colorPs
            .DisplayName = My.Resources.UI_Strings.str_Color
        End With

        _propertySettingsList.Add(colorPs)

        Dim thicknessPs As New PropertySettings(LineStyleOptions.THICKNESS_PROPERTY_IDENTIFIER)
        With thicknessPs
            .DisplayName = My.Resources.UI_Strings.str_Thickness
        End With

        _propertySettingsList.Add(thicknessPs)

        Dim dashStylePs As New PropertySettings(LineStyleOptions.DASH_STYLE_PROPERTY_IDENTIFIER)
        With dashStylePs
            .DisplayName = My.Resources.UI_Strings.str_Dash_Style
        End With

        _propertySettingsList.Add(dashStylePs)
    End Sub
    ''' <summary>
    ''' Event to able to attach an event handler proc to know when properties are changed.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Rather than have the Report code do this it seems more appropriate 
    ''' for the items themselves to announce their property change.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' Listeners receive the identifier constants, not necessarily the property names;
        ' StartArrow, for example, is announced as PI_STARTARROW.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

#End Region

#Region "ILinearReportItem Methods"

    ''' <summary>
    ''' Returns the live observable collection, so adding, removing or moving points changes what
    ''' Draw renders without raising this item's PropertyChanged.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property Points As IList(Of PointF) Implements ILinearReportItem.Points
        Get
            Return _points
        End Get
    End Property

#End Region

#Region "IReportItem Methods"
    ''' <summary>
    ''' This item draws only from its own fields, so these context setters discard their values.
    ''' </summary>
    Public Overridable WriteOnly Property Blast As Blast Implements IReportItem.Blast
        Set(value As Blast)
        End Set
    End Property

    Public Overridable ReadOnly Property Context As IReportItem.ItemContext Implements IReportItem.Context
        Get
            Return IReportItem.ItemContext.None
        End Get
    End Property

    Public Sub DrawInClip(g As Graphics, clipRect As Rectangle) Implements ILinearReportItem.DrawInClip
        Dim clip As Region
        ' The saved region is restored in Finally, so even if Draw throws the caller's clip is put
        ' back before the saved copy is disposed.
        clip = g.Clip
        Try
            g.SetClip(clipRect)
            Draw(g)
        Finally
            g.Clip = clip
            clip.Dispose()
        End Try
    End Sub

    Public Overridable Sub Draw(g As Graphics) Implements IReportItem.Draw


        ' Fewer than two points draws nothing; this also guarantees that indices 0, 1 and Count-2
        ' used by the arrow caps exist.
        If _points.Count <= 1 Then Return

        Using pen As New Pen(_lineStyle.Color, _lineStyle.Thickness) With {.DashStyle = _lineStyle.DashStyle}

            ' Joins consecutive points: (0,0), (10,0), (10,10) gives two segments forming a right
            ' angle.
            g.DrawLines(pen, _points.ToArray)

        End Using

        If _startarrow Then
            ' Passes the second point then the first, so the cap sits at the start and points
            ' outward; the end cap below uses the last two points the same way. Caps take the line
            ' color but not its thickness or dash style.
            GDIHelper.AddArrowCap(g, _lineStyle.Color, _points(1), _points(0), _StartArrowSize, 2.0F, True)
        End If
        If _endarrow Then
            GDIHelper.AddArrowCap(g, _lineStyle.Color, _points(_points.Count - 2), _points(_points.Count - 1), _EndArrowSize, 2.0F, True)
        End If
    End Sub

    Public Overridable WriteOnly Property Index As Integer Implements IReportItem.Index
        Set(value As Integer)
        End Set
    End Property

#Region "IRenderableReportItem"

    ''' <summary>
    ''' Nothing needs laying out before drawing, so Measure does nothing and MeasureRequired stays
    ''' False.
    ''' </summary>
    Public Overridable Sub Measure(g As Graphics) Implements IReportItem.Measure

    End Sub

    Public Overridable ReadOnly Property MeasureRequired As Boolean Implements IReportItem.MeasureRequired
        Get
            Return False
        End Get
    End Property

#End Region


    Public Overridable WriteOnly Property PageReference As ReportPage Implements IReportItem.PageReference
        Set(value As ReportPage)
        End Set
    End Property

    Public Overridable WriteOnly Property Project As Project Implements IReportItem.Project
        Set(value As Project)
        End Set
    End Property

    Public Overridable WriteOnly Property ReportSettings As ReportSettings Implements IReportItem.ReportSettings
        Set(value As ReportSettings)
        End Set
    End Property

    Public Overridable WriteOnly Property RingSet As RingSet Implements IReportItem.RingSet
        Set(value As RingSet)
        End Set
    End Property

    Public Overridable WriteOnly Property Scenario As Scenario Implements IReportItem.Scenario
        Set(value As Scenario)
        End Set
    End Property

    Public Overridable WriteOnly Property Page As Integer Implements IReportItem.Page
        Set(value As Integer)
        End Set
    End Property

    Public Overridable WriteOnly Property PageCount As Integer Implements IReportItem.PageCount
        Set(value As Integer)
        End Set
    End Property

    ''' <summary>
    ''' Returns the live list, so callers that add to it change what the editor shows for this item.
    ''' </summary>
    Public ReadOnly Property PropertySettingsList As List(Of PropertySettings) Implements IReportItem.PropertySettingsList
        Get
            Return _propertySettingsList
        End Get
    End Property

    Protected Overridable Sub ReadFromStream(inputStream As IO.Stream) Implements IReportItem.ReadFromStream
        Dim reader As IO.BinaryReader
        Dim version As Integer
        Dim pointCount As Integer

        reader = New IO.BinaryReader(inputStream)
        ' The version is read before anything else and checked against the current version
        ' together with the type name; later branches use it to decide which trailing fields
        ' exist.
        version = reader.ReadInt32
        VersionHelpers.CheckVersion(_currentVersion, version, Me.GetType.Name)
        ' Clears the constructor's empty collection so that the stream fully defines the points.
        _points.Clear()

        pointCount = reader.ReadInt32()

        ' A count of 0 gives an empty loop; each point is read with the serialization extension
        ' that pairs with the writer's PointF overload.
        For i = 1 To pointCount
            _points.Add(reader.ReadPointF)
        Next

        _lineStyle.Color = reader.ReadColor
        _lineStyle.Thickness = reader.ReadSingle
        ' Stored as an Int32 and cast back without a range check.
        _lineStyle.DashStyle = CType(reader.ReadInt32(), DashStyle)

        ' A version 1 stream leaves _locked False; a version 2 stream reads the lock flag and then
        ' stops, leaving both arrows off with size 0.
        If version >= 2 Then

            _locked = reader.ReadBoolean()
        End If

        If version >= 3 Then
            ' Assigned to the fields directly, so loading raises no PropertyChanged and bypasses
            ' the non-negative size check.
            _startarrow = reader.ReadBoolean
            _StartArrowSize = reader.ReadSingle
            _endarrow = reader.ReadBoolean
            _EndArrowSize = reader.ReadSingle
        End If

    End Sub

    ''' <summary>
    ''' Always writes the version 3 layout with every field, in the exact order that the version 3
    ''' branch of ReadFromStream reads them.
    ''' </summary>
    Public Overridable Sub writeToStream(outputStream As IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version) Implements IReportItem.writeToStream
        Dim writer As IO.BinaryWriter

        ' The writer is flushed but not disposed, which leaves the caller's stream open for the
        ' next item.
        writer = New IO.BinaryWriter(outputStream)

        writer.Write(_currentVersion)
        writer.Write(_points.Count)

        For Each point In _points
            ' The PointF and Color writes use the imported binary serialization extensions and
            ' must stay paired with ReadPointF and ReadColor.
            writer.Write(point)
        Next

        writer.Write(_lineStyle.Color)

        writer.Write(_lineStyle.Thickness)
        writer.Write(CType(_lineStyle.DashStyle, Integer))

        writer.Write(_locked)

        writer.Write(_startarrow)
        writer.Write(_StartArrowSize)
        writer.Write(_endarrow)
        writer.Write(_EndArrowSize)

        writer.Flush()
    End Sub

#End Region

    <Browsable(False)>
    Public Overridable ReadOnly Property DesiredNumberOfPoints As Integer Implements ILinearReportItem.DesiredNumberOfPoints
        Get
            Return -1
        End Get
    End Property

#Region "ISelectableReportItem"

    ''' <summary>
    ''' Persisted from version 2 onward; the setter raises PI_LOCKED only on a real change.
    ''' </summary>
    Public Property LockedLocation As Boolean Implements IReportItem.LockedLocation
        Get
            Return _locked
        End Get
        Set(value As Boolean)
            Dim self As LineReportItem = Me
            If self._locked = value Then Return
            self._locked = value
            self.OnPropertyChanged(PI_LOCKED)
        End Set
    End Property

#End Region

#Region "IItemDescriptor"

    Public Overridable ReadOnly Property ItemName As String Implements IReportItem.ItemName
        Get
            Return My.Resources.UI_Strings.str_Line_Item
        End Get
    End Property

#End Region

#Region "Helper Classes"

    ''' <summary>
    ''' The type converter lets the property grid expand the three style members under the single
    ''' Line Style entry, and ToString supplies the collapsed label.
    ''' </summary>
    <TypeConverter(GetType(GenericTypeConverter(Of LineStyleOptions)))>
    Public Class LineStyleOptions
        Implements INotifyPropertyChanged
        Public Const COLOR_PROPERTY_IDENTIFIER As String = "Color"
        Private _color As Color

        Public Property Color As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                Dim self As LineStyleOptions = Me
                ' Color equality compares named state as well as ARGB, so replacing Color.Red with
                ' Color.FromArgb(255, 255, 0, 0) counts as a change and raises the event.
                If self._color = value Then Return
                self._color = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(LineStyleOptions.COLOR_PROPERTY_IDENTIFIER))
            End Set
        End Property

        Public Const THICKNESS_PROPERTY_IDENTIFIER As String = "Thickness"
        Private _thickness As Single

        Public Property Thickness As Single
            Get
                Return _thickness
            End Get
            Set(value As Single)
                Dim self As LineStyleOptions = Me
                ' No range check: zero or negative thickness is stored and is passed to the Pen in
                ' Draw unchanged.
                If self._thickness = value Then Return
                self._thickness = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(LineStyleOptions.THICKNESS_PROPERTY_IDENTIFIER))
            End Set
        End Property

        Public Const DASH_STYLE_PROPERTY_IDENTIFIER As String = "DashStyle"
        Private _dashStyle As Drawing2D.DashStyle
        Public Property DashStyle As Drawing2D.DashStyle
            Get
                Return _dashStyle
            End Get
            Set(value As Drawing2D.DashStyle)
                Dim self As LineStyleOptions = Me
                If self._dashStyle = value Then Return
                self._dashStyle = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(LineStyleOptions.DASH_STYLE_PROPERTY_IDENTIFIER))
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return My.Resources.UI_Strings.str_Line_Options
        End Function
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    End Class

#End Region
End Class
