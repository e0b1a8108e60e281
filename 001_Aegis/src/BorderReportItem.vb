' Abstract base for rectangular report items: it keeps a location, size, border colour, border
' width and lock flag, and each setter raises PropertyChanged through OnPropertyChanged only when
' the value really changes and passes its checks. The constructor sets defaults and builds a list
' of PropertySettings that tells the editor which properties to show. Locking hides the location
' and size rows. Derived items supply Draw and ItemName and can reuse DrawBorder or the centred
' variant; DrawToImageFile renders any item to a picture file. ReadFromStream and writeToStream
' share one versioned binary layout, and the lock flag exists only from version 2.
Imports DevComponents.DotNetBar
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports calmeZo.Utilities.Serialization.Binary

Public MustInherit Class BorderReportItem
    Implements IRectangularReportItem

    ''' <summary>An item of 200 x 100 with a black border line, and the properties the editor shows.</summary>
    Protected Sub New()
        ' The list must exist before buildPropertySettingsList runs, because that method adds to
        ' it; the defaults go straight into fields, so no PropertyChanged is raised during
        ' construction.
        _propertySettingsList = New List(Of PropertySettings)
        _size = New Size(200, 100)
        _borderColor = Color.Black
        _borderWidth = 1
        ' This overridable call runs inside the base constructor, so an override executes before
        ' any code in a derived class's own constructor.
        buildPropertySettingsList()
    End Sub

#Region " Class Members "

#Region " Property Settings "

    ''' <summary>
    ''' The location and size settings are kept in fields so that the LockedLocation setter can show
    ''' or hide them later.
    ''' </summary>
    Private _locationSetting As PropertySettings
    Private _sizeSetting As PropertySettings
    Private _itemNameSetting As PropertySettings

#End Region

#Region " Location Property "

    Public Const LOCATION_PROPERTY_IDENTIFIER As String = "Location"

    Protected _location As Point

#End Region

#Region " Locked Location Property "

    Public Const PI_LOCKED As String = "LockedLocation"

    Protected _locked As Boolean

#End Region

#Region " Size Property "

    Public Const SIZE_PROPERTY_IDENTIFIER As String = "Size"

    Protected _size As Size

#End Region

#Region " Border Color Property "

    Public Const BORDER_COLOR_PROPERTY_IDENTIFIER As String = "BorderColor"

    Protected _borderColor As Color

#End Region

#Region " Border Width Property "

    Public Const BORDER_WIDTH_PROPERTY_IDENTIFIER As String = "BorderWidth"

    Protected _borderWidth As Single

#End Region

#Region " Property Settings List Property "

    Public Const PROPERTY_SETTINGS_LIST_PROPERTY_IDENTIFIER As String = "PropertySettingsList"

    Protected _propertySettingsList As List(Of PropertySettings)

#End Region

#Region " Property Changed Event "

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) _
        Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

#End Region

#End Region

#Region " Class Constants "

    'Preserves the binary forward and backward compatibility of built files   
    Private _CURRENT_VERSION As Integer = 2

    Public Const PI_ITEM_NAME As String = "ItemName"

#End Region

#Region " Drawing "

    Public MustOverride Sub Draw(ByVal g As Graphics) Implements IReportItem.Draw

    ''' <summary>The name the item shows in the report editor (each kind of item gives its own).</summary>
    Public MustOverride ReadOnly Property ItemName As String Implements IReportItem.ItemName

#End Region

#Region " Location Property "

#Region " ReportSettings Property "

    ''' <summary>
    ''' Assigned only by the ReportSettings setter; WithEvents lets derived classes handle its
    ''' events with Handles clauses.
    ''' </summary>
    Protected WithEvents _reportSettings As ReportSettings

#End Region

    ''' <summary>
    ''' The base class discards the page; being Overridable, a derived item can keep it instead.
    ''' </summary>
    Public Overridable WriteOnly Property [PageReference]() As ReportPage Implements IReportItem.PageReference
        Set(ByVal Value As ReportPage)
            'do nothing
        End Set
    End Property

    Public Overridable WriteOnly Property [ReportSettings]() As ReportSettings Implements IReportItem.ReportSettings
        Set(ByVal value As ReportSettings)
            _reportSettings = value
        End Set
    End Property

    Public Overridable Property [Location]() As Point Implements IRectangularReportItem.Location
        Get
            Return _location
        End Get
        Set(ByVal Value As System.Drawing.Point)
            'check to see if the current location is the value within reason
            'and if we should even bother with this operation
            If _location = Value Then Exit Property

            _location = Value

            OnPropertyChanged(LOCATION_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property [LockedLocation]() As Boolean Implements IRectangularReportItem.LockedLocation
		Get
			Return _locked
		End Get
		Set(ByVal value As Boolean)
			' Hiding the location and size rows while locked stops the editor from offering them;
			' the lock row itself is never hidden, so it can always be cleared again.
			If _locked = value Then Exit Property

			_locked = value
			If _sizeSetting IsNot Nothing Then
				_sizeSetting.Visible = Not _locked
			End If
			If _locationSetting IsNot Nothing Then
				_locationSetting.Visible = Not _locked
			End If
			OnPropertyChanged(PI_LOCKED)
		End Set
	End Property
#End Region

#Region " Size Property "

    Public Overridable Property [Size]() As Size Implements IRectangularReportItem.Size
        Get
            Return _size
        End Get
        Set(ByVal Value As System.Drawing.Size)
            'check to see if the current size is the value or if the value
            'is within reasonable bounds
            If _size = Value OrElse Value.Width <= 0 Or Value.Height < 0 Then
                Exit Property
            End If

            _size = Value

            OnPropertyChanged(SIZE_PROPERTY_IDENTIFIER)
        End Set
    End Property

#End Region

#Region " Border Color Property "

    Public Property [BorderColor]() As Color
        Get
            Return _borderColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            ' The value is stored and announced only when it differs from the current colour.
            If _borderColor = Value Then Exit Property

            _borderColor = Value

            OnPropertyChanged(BORDER_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

#End Region

#Region " Border Width Property "

    Public Property [BorderWidth]() As Single
        Get
            Return _borderWidth
        End Get
        Set(ByVal Value As Single)
            ' A negative width is ignored, but 0 is kept; DrawBorder then draws nothing.
            If _borderWidth = Value Or Value < 0 Then Exit Property

            _borderWidth = Value

            OnPropertyChanged(BORDER_WIDTH_PROPERTY_IDENTIFIER)
        End Set
    End Property

#End Region

#Region " Property Settings List Property "

    Public ReadOnly Property [PropertySettingsList]() As List(Of PropertySettings) Implements IReportItem.PropertySettingsList
        Get
            Return _propertySettingsList
        End Get
    End Property

    Protected Function GetPropertySettingsInList( _
            ByVal propertyName As String) As PropertySettings

        ' Returns Nothing both for an empty list and when no setting has the name; SingleOrDefault
        ' throws if two settings share the same PropertyName.
        If _propertySettingsList.Count = 0 Then Return Nothing

        Return _propertySettingsList.Where(Function(e) _
                    e.PropertyName = propertyName).SingleOrDefault
    End Function

    ''' <summary>
    ''' Paired with the empty Measure below: the base item never asks to be measured before drawing.
    ''' </summary>
    Public Overridable ReadOnly Property [MeasureRequired]() As Boolean Implements IReportItem.MeasureRequired
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Like PageReference, the project, index and ring set are discarded unless a derived class
    ''' overrides these setters.
    ''' </summary>
    Public Overridable WriteOnly Property [Project]() As Project Implements IReportItem.Project
        Set(ByVal Value As Project)
            'do nothing
        End Set
    End Property

    Public Overridable WriteOnly Property [Index]() As Integer Implements IReportItem.Index
        Set(ByVal Value As Integer)
            'do nothing
        End Set
    End Property

    Public Overridable WriteOnly Property [RingSet]() As RingSet Implements IReportItem.RingSet
        Set(ByVal Value As RingSet)
            'do nothing
        End Set
    End Property

    Protected Overridable Sub buildPropertySettingsList()

#Region " Location Setting "

        _locationSetting = New PropertySettings(LOCATION_PROPERTY_IDENTIFIER)

        With _locationSetting
            .DisplayName = My.Resources.UI_Strings.str_Location
            .Description = My.Resources.UI_Strings.str_The_location_of_the_top_left_corner_of
            .Category = My.Resources.UI_Strings.str_Layout
            ' During construction _locked is still False, so this row starts out visible; later
            ' changes come from the LockedLocation setter.
            .Visible = Not LockedLocation
        End With

        _propertySettingsList.Add(_locationSetting)

#End Region

#Region " Size Setting "

        _sizeSetting = New PropertySettings(SIZE_PROPERTY_IDENTIFIER)

        With _sizeSetting
            .DisplayName = My.Resources.UI_Strings.str_Size
            .Description = My.Resources.UI_Strings.str_The_width_and_height_of_the_report_item
            .Category = My.Resources.UI_Strings.str_Layout
            .Visible = Not LockedLocation
        End With

        _propertySettingsList.Add(_sizeSetting)
#End Region

#Region " Item Name Part "

        ' Marked read-only because ItemName has only a getter, so the editor can display the value
        ' but not edit it.
        _itemNameSetting = New PropertySettings(PI_ITEM_NAME)

        With _itemNameSetting
            .DisplayName = My.Resources.UI_Strings.str_Item_Name
            .Description = My.Resources.UI_Strings.str_The_type_of_item_currently_selected
            .Category = My.Resources.UI_Strings.str_Name4
            .ReadOnly = True
        End With

#End Region

#Region "Locked Setting"
        _propertySettingsList.Add(_itemNameSetting)

        ' This row gets no Visible rule, unlike the location and size rows, so it stays visible
        ' whatever the lock state.
        Dim lockedSetting As New PropertySettings(PI_LOCKED)
        With lockedSetting
            .DisplayName = My.Resources.UI_Strings.str_Locked
            .Description = My.Resources.UI_Strings.str_Locks_the_item_from_having_its_size_or
            .Category = My.Resources.UI_Strings.str_Layout
        End With

        _propertySettingsList.Add(lockedSetting)
#End Region

#Region " Border Part "

#Region " Border Color Setting "

        Dim borderColorSetting As New PropertySettings( _
            BORDER_COLOR_PROPERTY_IDENTIFIER)

        With borderColorSetting
            .DisplayName = My.Resources.UI_Strings.str_Border_Color
            .Description = My.Resources.UI_Strings.str_The_color_of_the_report_item_border
            .Category = My.Resources.UI_Strings.str_Border
        End With

        _propertySettingsList.Add(borderColorSetting)

#End Region

#Region " Border Width Setting "

        Dim borderWidthSetting As New PropertySettings( _
            BORDER_WIDTH_PROPERTY_IDENTIFIER)

        With borderWidthSetting
            .DisplayName = My.Resources.UI_Strings.str_Border_Width
            .Description = My.Resources.UI_Strings.str_The_width_of_the_report_item_border
            .Category = My.Resources.UI_Strings.str_Border
        End With

        _propertySettingsList.Add(borderWidthSetting)

#End Region

#End Region

    End Sub

#End Region

    Protected Sub DrawBorder(ByVal g As Graphics)
        ' Skips the pen entirely when the width is 0 or the colour is Color.Transparent, since
        ' nothing visible would be drawn.
        If Not (_borderWidth > 0 And _borderColor <> Color.Transparent) Then
            'Do nothing there is no visible border to draw
            Exit Sub
        End If

        Using p As New Pen(_borderColor, _borderWidth)
            ' The rectangle is built from the item's own location and size, so this suits a
            ' Graphics that has not been translated to the item.
            g.DrawSafeRectangle(p, New Rectangle(_location, _size))
        End Using
    End Sub

    Protected Sub DrawBorderAtOrigin_CenterOrigin(ByVal g As Graphics)
        If Not (_borderWidth > 0 And _borderColor <> Color.Transparent) Then
            'Do nothing there is no visible border to draw
            Exit Sub
        End If

        Using p As New Pen(_borderColor, _borderWidth)
            ' Centres the rectangle on the current origin: for 200 x 100 the top-left corner is
            ' (-100, -50). For an odd width of 201, CInt(100.5) rounds to even and gives 100, so
            ' the left edge is at -100.
            g.DrawSafeRectangle(p, New Rectangle(New Point(-CInt(_size.Width / 2), -CInt(_size.Height / 2)), _size))
        End Using
    End Sub

    Public Sub DrawToImageFile(ByVal file_name As String, ByVal file_format As Imaging.ImageFormat, Optional ByVal allow_transparent As Boolean = True)
        ' One extra pixel in each direction leaves room for the right and bottom border lines: a
        ' 200 x 100 item becomes a 201 x 101 bitmap.
        Using output_bitmap As New Bitmap(Size.Width + 1, Size.Height + 1)
        Using g As Graphics = Graphics.FromImage(output_bitmap)
            ' JPEG stores no transparency, so a white fill is forced for it, and for any format
            ' when allow_transparent is False.
            If Not allow_transparent OrElse file_format Is Imaging.ImageFormat.Jpeg Then
                g.FillRectangle(Brushes.White, 0, 0, output_bitmap.Width, output_bitmap.Height)
            End If

            ' Shifting by minus the location makes an item drawn at its usual page position land
            ' at the bitmap's top-left corner.
            g.TranslateTransform(-Location.X, -Location.Y)

            Draw(g)
        End Using

        ' Saving happens after the Graphics is disposed, so all drawing has finished before the
        ' bitmap is written.
        output_bitmap.Save(file_name, file_format)
        End Using
    End Sub

    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    Public Overridable Sub Measure(ByVal g As Graphics) Implements IReportItem.Measure
    End Sub

    ''' <summary>
    ''' The base item reports no special context; derived items may override this.
    ''' </summary>
    Public Overridable ReadOnly Property [Context]() As IReportItem.ItemContext Implements IReportItem.Context
        Get
            Return IReportItem.ItemContext.None
        End Get
    End Property

    Public Overridable Sub ReadFromStream(ByVal inputStream As IO.Stream) Implements IReportItem.ReadFromStream
        Dim reader As New IO.BinaryReader(inputStream)

        Dim version As Integer = reader.ReadInt32
        ' The stored version is read before any field, because the fields that follow depend on
        ' it.
        VersionHelpers.CheckVersion(_CURRENT_VERSION, version, Me.GetType().Name)

        ' Values are loaded through the public setters, so their checks apply and PropertyChanged
        ' fires for each value that changes; a stored width of 0, for example, leaves the current
        ' size in place.
        Me.Location = reader.ReadPoint
        Me.Size = reader.ReadSize()

        Me.BorderColor = reader.ReadColor
        Me.BorderWidth = reader.ReadSingle

        ' Version 1 data has no lock flag, so LockedLocation keeps its current value.
        If version >= 2 Then
            Me.LockedLocation = reader.ReadBoolean
        End If
    End Sub

    Public Overridable Sub writeToStream(ByVal outputStream As IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version) Implements IReportItem.writeToStream
        Dim writer As New IO.BinaryWriter(outputStream)

        ' The field order here must match ReadFromStream exactly: version, location, size, colour,
        ' width, lock flag.
        writer.Write(_CURRENT_VERSION)

        writer.Write(_location)
        writer.Write(_size)
        writer.Write(_borderColor)
        writer.Write(_borderWidth)
        writer.Write(_locked)
        ' Flushing pushes the buffered bytes into outputStream before the method returns.
        writer.Flush()
    End Sub

    ''' <summary>
    ''' Blast, Scenario, Page and PageCount are likewise ignored by the base class unless a derived
    ''' item overrides them.
    ''' </summary>
    Public Overridable WriteOnly Property Blast As Blast Implements IReportItem.Blast
        Set(value As Blast)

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
End Class
