Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports calmeZo.Utilities.Serialization.Binary

''' <summary>
''' An arrow
''' </summary>
Public Class ArrowItem
    Implements IRectangularReportItem

    ''' <summary>A black arrow of 100 x 40, and the properties the editor shows.</summary>
    Public Sub New()
        _size = New Size(100, 40)
        _lineColor = Color.Black
        _lineWidth = 1
        _fillColor = Color.Black
        _headFraction = 0.3F
        _lineWidthFraction = 0.3F
        _propertySettingsList = New List(Of PropertySettings)
        buildPropertySettingsList()
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As Stream)
        Me.New()
        ReadFromStream(inputStream)
    End Sub

#Region "Settings"

    ''' <summary>
    ''' PropertySettings for Location
    ''' </summary>
    Private _locationSetting As PropertySettings

    ''' <summary>
    ''' PropertySettings for Size
    ''' </summary>
    Private _sizeSetting As PropertySettings

    Private _itemNameSetting As PropertySettings

#End Region

#Region "Constants"

    ''' <summary>
    ''' PropertyIdentifier for ItemName
    ''' </summary>
    Public Const PI_ITEM_NAME As String = "ItemName"

    ''' <summary>
    ''' PropertyIdentifier for LockedLocation
    ''' </summary>
    Public Const PI_LOCKED As String = "LockedLocation"

    ''' <summary>
    ''' PropertyIdentifier for Location
    ''' </summary>
    Public Const LOCATION_PROPERTY_IDENTIFIER As String = "Location"

    ''' <summary>
    ''' PropertyIdentifier for Size
    ''' </summary>
    Public Const SIZE_PROPERTY_IDENTIFIER As String = "Size"

    ''' <summary>
    ''' PropertyIdentifier for LineColor
    ''' </summary>
    Public Const LINE_COLOR_PROPERTY_IDENTIFIER As String = "LineColor"

    ''' <summary>
    ''' PropertyIdentifier for LineWidth
    ''' </summary>
    Public Const LINE_WIDTH_PROPERTY_IDENTIFIER As String = "LineWidth"

    ''' <summary>
    ''' PropertyIdentifier for FillColor
    ''' </summary>
    Public Const FILL_COLOR_PROPERTY_IDENTIFIER As String = "FillColor"

    ''' <summary>
    ''' PropertyIdentifier for the fraction of the the width of the head in relation to the whole.
    ''' </summary>
    Public Const HEAD_FRACTION_PROPERTY_IDENTIFIER As String = "HeadFraction"

    ''' <summary>
    ''' PropertyIdentifier for the fraction of the width of the line in relation to the head.
    ''' </summary>
    Public Const LINE_WIDTH_FRACTION_PROPERTY_IDENTIFIER As String = "LineWidthFraction"

    ''' <summary>
    ''' PropertyIdentifier for PropertySettingsList
    ''' </summary>
    Public Const PROPERTY_SETTINGS_LIST_PROPERTY_IDENTIFIER As String = "PropertySettingsList"


#End Region

#Region "Members"

    ''' <summary>
    ''' Location
    ''' </summary>
    Protected _location As Point

    ''' <summary>
    ''' LockedLocation
    ''' </summary>
    Protected _locked As Boolean

    ''' <summary>
    ''' Size
    ''' </summary>
    Protected _size As Size

    ''' <summary>
    ''' The color of the line the arrow is drawn with.
    ''' </summary>
    Private _lineColor As Color

    ''' <summary>
    ''' The width of the line the arrow is drawn with.
    ''' </summary>
    Private _lineWidth As Single

    ''' <summary>
    ''' The color the arrow is filled with.
    ''' </summary>
    Private _fillColor As Color

    ''' <summary>
    ''' The fraction of the the width of the head in relation to the whole.
    ''' </summary>
    Private _headFraction As Single

    ''' <summary>
    ''' The fraction of the width of the line in relation to the head.
    ''' </summary>
    Private _lineWidthFraction As Single

    ''' <summary>
    ''' PropertySettingsList
    ''' </summary>
    Protected _propertySettingsList As List(Of PropertySettings)


#End Region

#Region "Methods"

    ''' <summary>
    ''' Draws the arrow.
    ''' </summary>
    Public Sub Draw(g As Graphics) Implements IReportItem.Draw
        Dim pts() As PointF
        ' Shaft length is the full width minus the head length, and the head length is the height
        ' times _headFraction. For example, 100 x 20 with a fraction of 0.5 gives a head 10 long
        ' and a shaft 90 long. Max keeps the shaft at zero when the head would be longer than the
        ' item.
        Dim width As Single = Math.Max(0.0F, _size.Width - _size.Height * _headFraction)
        ' Seven points run from the shaft's top-left along its top edge, up to the head's top
        ' corner, to the tip at mid-height, to the head's bottom corner, then back along the
        ' shaft's bottom edge. The shaft is centred vertically, and its thickness is
        ' _lineWidthFraction of the height. With height 20 and fraction 0.5 it spans Y+5 to Y+15.
        pts = New PointF() _
            {New PointF(_location.X,
                        _location.Y + (1.0F - _lineWidthFraction) * _size.Height / 2),
            New PointF(_location.X + width,
                       _location.Y + (1.0F - _lineWidthFraction) * _size.Height / 2),
            New PointF(_location.X + width,
                       _location.Y),
            New PointF(_location.X + _size.Width,
                       _location.Y + _size.Height / 2),
            New PointF(_location.X + width,
                       _location.Y + _size.Height),
            New PointF(_location.X + width,
                       _location.Y + (1.0F + _lineWidthFraction) * _size.Height / 2),
            New PointF(_location.X,
                       _location.Y + (1.0F + _lineWidthFraction) * _size.Height / 2)}
        Using path As New GraphicsPath
            Using fillBrush As New SolidBrush(_fillColor)
                Using linePen As New Pen(_lineColor, _lineWidth)
                    path.AddLines(pts)
                    ' Closing joins the last point back to the first, so the left end of the shaft
                    ' gets an edge in the outline.
                    path.CloseFigure()
                    ' Filling first keeps the outline on top of the fill rather than partly
                    ' covered by it.
                    g.FillPath(fillBrush, path)
                    g.DrawPath(linePen, path)
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Gets or sets the location of the upper-left corner of this item.
    ''' If this value is changed, the report should be re-drawn.
    ''' </summary>
    Public Property Location() As System.Drawing.Point Implements IRectangularReportItem.Location
        Get
            Return _location
        End Get
        Set(value As System.Drawing.Point)
            ' The event is raised only on an actual change, so assigning the same point raises
            ' nothing.
            If _location <> value Then
                _location = value
                OnPropertyChanged(LOCATION_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    ''' <summary>
    ''' LockedLocation
    ''' </summary>
    Public Property LockedLocation As Boolean Implements IReportItem.LockedLocation
        Set(value As Boolean)
            ' An unchanged value returns early and raises no event.
            If _locked = value Then Exit Property
            _locked = value
            ' The Location and Size settings are Nothing until buildPropertySettingsList has run.
            ' When they exist, locking hides them from the property editor and unlocking shows
            ' them again.
            If _sizeSetting IsNot Nothing Then
                _sizeSetting.Visible = Not _locked
            End If
            If _locationSetting IsNot Nothing Then
                _locationSetting.Visible = Not _locked
            End If
            OnPropertyChanged(PI_LOCKED)
        End Set
        Get
            Return _locked
        End Get
    End Property


    ''' <summary>
    ''' Gets or sets the size of this item.
    ''' If this value is changed, the report should be re-drawn.
    ''' </summary>
    Public Property Size() As System.Drawing.Size Implements IRectangularReportItem.Size
        Get
            Return _size
        End Get
        Set(value As System.Drawing.Size)
            ' A size with zero or negative width, or negative height, is dropped without error and
            ' the previous size stays. A height of zero is accepted.
            If value.Width <= 0 Or value.Height < 0 Then Exit Property
            If _size <> value Then
                _size = value
                OnPropertyChanged(SIZE_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the color of the line the arrow is drawn with.
    ''' </summary>
    Public Property LineColor As Color
        Get
            Return _lineColor
        End Get
        Set(value As Color)
            If _lineColor <> value Then
                _lineColor = value
                OnPropertyChanged(LINE_COLOR_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the width of the line the arrow is drawn with.
    ''' </summary>
    Public Property LineWidth As Single
        Get
            Return _lineWidth
        End Get
        Set(value As Single)
            If _lineWidth <> value Then
                _lineWidth = value
                OnPropertyChanged(LINE_WIDTH_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the color the arrow is filled with.
    ''' </summary>
    Public Property FillColor As Color
        Get
            Return _fillColor
        End Get
        Set(value As Color)
            If _fillColor <> value Then
                _fillColor = value
                OnPropertyChanged(FILL_COLOR_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the fraction of the the width of the head in relation to the whole.
    ''' </summary>
    Public Property HeadFraction As Single
        Get
            Return _headFraction
        End Get
        Set(value As Single)
            If _headFraction <> value Then
                ' The stored value is clamped to 0..1, so 1.5 is kept as 1 and -0.2 as 0.
                _headFraction = Math.Min(Math.Max(0.0F, value), 1.0F)
                OnPropertyChanged(HEAD_FRACTION_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the fraction of the width of the line in relation to the head.
    ''' </summary>
    Public Property LineWidthFraction As Single
        Get
            Return _lineWidthFraction
        End Get
        Set(value As Single)
            If _lineWidthFraction <> value Then
                ' Clamped to 0..1 like HeadFraction. At 1 the shaft is as thick as the item is
                ' tall, and at 0 the shaft has no thickness.
                _lineWidthFraction = Math.Min(Math.Max(0.0F, value), 1.0F)
                OnPropertyChanged(LINE_WIDTH_FRACTION_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Gets the property settings list
    ''' </summary>
    Public ReadOnly Property PropertySettingsList As List(Of PropertySettings) Implements IReportItem.PropertySettingsList
        Get
            Return _propertySettingsList
        End Get
    End Property

    ''' <summary>
    ''' Sets the PageReference
    ''' </summary>
    Public Overridable WriteOnly Property PageReference() As ReportPage Implements IReportItem.PageReference
        Set(value As ReportPage)
        End Set
    End Property

    ''' <summary>
    ''' Sets the report settings
    ''' </summary>
    Public Overridable WriteOnly Property ReportSettings() As ReportSettings Implements IReportItem.ReportSettings
        Set(value As ReportSettings)
        End Set
    End Property


    ''' <summary>
    ''' Builds PropertySettingsList
    ''' </summary>
    Protected Overridable Sub buildPropertySettingsList()
        Dim PropertySettings As PropertySettings = Nothing

#Region "Layout"
        _locationSetting = New PropertySettings(LOCATION_PROPERTY_IDENTIFIER)
        _locationSetting.DisplayName = My.Resources.UI_Strings.str_Location
        _locationSetting.Category = My.Resources.UI_Strings.str_Layout
        ' Visibility reflects the lock state only at build time; later lock changes update it
        ' through the LockedLocation setter.
        _locationSetting.Visible = Not LockedLocation
        _propertySettingsList.Add(_locationSetting)

        _sizeSetting = New PropertySettings(SIZE_PROPERTY_IDENTIFIER)
        _sizeSetting.DisplayName = My.Resources.UI_Strings.str_Size
        _sizeSetting.Category = My.Resources.UI_Strings.str_Layout
        _sizeSetting.Visible = Not LockedLocation
        _propertySettingsList.Add(_sizeSetting)

#End Region

        _itemNameSetting = New PropertySettings(PI_ITEM_NAME)
        _itemNameSetting.DisplayName = My.Resources.UI_Strings.str_Item_Name
        _itemNameSetting.Description = My.Resources.UI_Strings.str_The_type_of_item_currently_selected
        _itemNameSetting.Category = My.Resources.UI_Strings.str_Name4
        _itemNameSetting.ReadOnly = True
        _propertySettingsList.Add(_itemNameSetting)

        ' Lock item location/size from user interaction
        PropertySettings = New PropertySettings(PI_LOCKED)
        PropertySettings.DisplayName = My.Resources.UI_Strings.str_Locked
        PropertySettings.Description = My.Resources.UI_Strings.str_Locks_the_item_from_having_its_size_or
        PropertySettings.Category = My.Resources.UI_Strings.str_Layout
        _propertySettingsList.Add(PropertySettings)

#Region "Line Style"

        PropertySettings = New PropertySettings(LINE_COLOR_PROPERTY_IDENTIFIER)
        PropertySettings.DisplayName = My.Resources.UI_Strings.str_Line_Color
        PropertySettings.Category = My.Resources.UI_Strings.str_Line_Style
        _propertySettingsList.Add(PropertySettings)

        PropertySettings = New PropertySettings(LINE_WIDTH_PROPERTY_IDENTIFIER)
        PropertySettings.DisplayName = My.Resources.UI_Strings.str_Line_Width
        PropertySettings.Category = My.Resources.UI_Strings.str_Line_Style
        _propertySettingsList.Add(PropertySettings)

#End Region

        ' Fill colour and the two fraction settings are added without a category.
        PropertySettings = New PropertySettings(FILL_COLOR_PROPERTY_IDENTIFIER)
        PropertySettings.DisplayName = My.Resources.UI_Strings.str_Fill_Color
        _propertySettingsList.Add(PropertySettings)

        PropertySettings = New PropertySettings(LINE_WIDTH_FRACTION_PROPERTY_IDENTIFIER)
        PropertySettings.DisplayName = My.Resources.UI_Strings.str_Line_Width_Fraction
        _propertySettingsList.Add(PropertySettings)

        PropertySettings = New PropertySettings(HEAD_FRACTION_PROPERTY_IDENTIFIER)
        PropertySettings.DisplayName = My.Resources.UI_Strings.str_Head_Fraction
        _propertySettingsList.Add(PropertySettings)

    End Sub


    ''' <summary>
    ''' Called when a property is changed
    ''' </summary>
    ''' <param name="propertyName"></param>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' For INotifyPropertyChanged
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Overridable Sub Measure(g As Graphics) Implements IReportItem.Measure

    End Sub

    ''' <summary>
    ''' Reports that no measuring is needed; Measure does nothing for this item.
    ''' </summary>
    Public Overridable ReadOnly Property MeasureRequired() As Boolean Implements IReportItem.MeasureRequired
        Get
            Return False
        End Get
    End Property

    Public Overridable WriteOnly Property Project As Project Implements IReportItem.Project
        Set(value As Project)
        End Set
    End Property

#End Region

#Region "Members"

    Public Overridable WriteOnly Property Index As Integer Implements IReportItem.Index
        Set(value As Integer)

        End Set
    End Property

    Public Overridable WriteOnly Property RingSet As RingSet Implements IReportItem.RingSet
        Set(value As RingSet)

        End Set
    End Property

    Private _CURRENT_VERSION As Integer = 3

#End Region

#Region "Reading"

    Private Sub ReadFromStream(inputStream As Stream) Implements IReportItem.ReadFromStream

        ' The reader is not disposed, which leaves inputStream open for the caller.
        Dim binaryReader As New BinaryReader(inputStream)
        Dim versionID As Integer = binaryReader.ReadInt32

        ' The version is read and checked before any field is read.
        calmeZo.Utilities.Serialization.Binary.VersionHelpers.CheckVersion(_CURRENT_VERSION, versionID, Me.GetType.Name)

        ' Location and Size go through their setters, so each raises PropertyChanged. A stored
        ' size with zero or negative width leaves the current size in place. Fields must be read
        ' in the same order that writeToStream writes them.
        Me.Location = binaryReader.ReadPoint
        Me.Size = binaryReader.ReadSize
        _lineColor = binaryReader.ReadColor
        _lineWidth = binaryReader.ReadSingle
        _headFraction = binaryReader.ReadSingle
        _lineWidthFraction = binaryReader.ReadSingle
        ' Version 1 data has no fill colour, so the current _fillColor is kept.
        If versionID >= 2 Then
            _fillColor = binaryReader.ReadColor
        End If
        ' Data before version 3 has no lock flag, and the lock state is left as it is. Setting it
        ' through the property also hides or shows the Location and Size settings.
        If versionID >= 3 Then
            LockedLocation = binaryReader.ReadBoolean
        End If
    End Sub
#End Region

#Region "Writing"
    Public Overridable Sub writeToStream(outputStream As System.IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version) Implements IReportItem.writeToStream

        Dim binaryWriter As New BinaryWriter(outputStream)

        ' Every field is always written, in the order ReadFromStream reads them. Fill colour and
        ' the lock flag come last, matching the versions from which the reader takes them.
        binaryWriter.Write(_CURRENT_VERSION)
        binaryWriter.Write(_location)
        binaryWriter.Write(_size)
        binaryWriter.Write(_lineColor)
        binaryWriter.Write(_lineWidth)
        binaryWriter.Write(_headFraction)
        binaryWriter.Write(_lineWidthFraction)
        binaryWriter.Write(_fillColor)
        binaryWriter.Write(_locked)

        ' Flushing without disposing the writer pushes buffered bytes into outputStream and leaves
        ' it open for the caller.
        binaryWriter.Flush()
    End Sub
#End Region

#Region "Context"
    Public ReadOnly Property Context As IReportItem.ItemContext Implements IReportItem.Context
        Get
            Return IReportItem.ItemContext.None
        End Get
    End Property

    Public Overridable WriteOnly Property Blast As Blast Implements IReportItem.Blast
        Set(value As Blast)

        End Set
    End Property

    Public Overridable WriteOnly Property Scenario() As Scenario Implements IReportItem.Scenario
        Set(value As Scenario)

        End Set
    End Property

    Public Overridable WriteOnly Property Page() As Integer Implements IReportItem.Page
        Set(value As Integer)

        End Set
    End Property

    Public Overridable WriteOnly Property PageCount() As Integer Implements IReportItem.PageCount
        Set(value As Integer)

        End Set
    End Property
#End Region

#Region "Dialog Caption"

    Public ReadOnly Property ItemName As String Implements IReportItem.ItemName
        Get
            Return My.Resources.UI_Strings.str_Arrow_Item
        End Get
    End Property

#End Region
End Class
