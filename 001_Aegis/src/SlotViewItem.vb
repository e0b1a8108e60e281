' Defines a report item that draws the hole pattern of one slot, taken either from the ring in the
' current context or from the ring the ring set finds for a fixed slot index. Display settings
' live in private fields that are written to and read back from a binary stream in a fixed order.
' They are copied into a SlotPatternRenderer2D, which Draw builds lazily and which is dropped
' whenever the context or the slot index changes. Each property setter stores its value, passes it
' to the renderer when one exists and raises a change notification. While the renderer is being
' built, each hole's charge start times are also turned into a sorted delay text.
Imports DevComponents.DotNetBar
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports calmeZo.Utilities.Extensions.SystemStringExtensions
Imports calmeZo.Utilities.Helpers
Imports calmeZo.Utilities.Serialization.Binary
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.IO
Imports UUBase.Common.Core
Imports UUBase.Common.ObjectStyles
Imports UUBase.Converter
Imports UUBase.Extensions.ObjectExtensions

Partial Public Class SlotViewItem
    Inherits ReportItemWithContext
    Implements IDrawsStringItem
#Region "Private members"

    ''' <summary>
    ''' Built on demand by Draw through SetupSlotRenderer. It is set back to Nothing by
    ''' ContextChanged and by SpecificSlotIndex, so the next Draw rebuilds it from the current ring.
    ''' While it is Nothing, setters only store their values, and SetupSlotRenderer copies them over
    ''' later.
    ''' </summary>
    Private _slotPatternRenderer As SlotPatternRenderer2D
    Private _DelayValues As Dictionary(Of String, String) ' The entry <key> is the hole name, and value is the string of all the delay values concatenated togeter separated by a , or ;
    ''' <summary>
    ''' Written straight after the base class data and checked against the stored number on read. It
    ''' must change together with any change to the field order in writeToStream and ReadFromStream.
    ''' </summary>
    Private Const _CURRENT_VERSION As Integer = 7
#End Region

#Region "Base Class Overrides"
    ''' <summary>
    ''' Leaves every setting at its type default. Grid settings are created on first access of
    ''' GridSettings.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As Stream)
        ' Fills the new item entirely from the stream, with the same layout that writeToStream
        ' produces.
        ReadFromStream(inputStream)
    End Sub

    ''' <summary>Reads what writeToStream writes, in its order.</summary>
    Public Overrides Sub ReadFromStream(inputStream As Stream)
        MyBase.ReadFromStream(inputStream)
        Dim reader As New BinaryReader(inputStream)
        ' The version number follows the base class data. It is passed with the current version
        ' and the type name to VersionHelpers.CheckVersion before any field is read.
        VersionHelpers.CheckVersion(_CURRENT_VERSION, reader.ReadInt32(), Me.GetType.Name)
        _showGrid = reader.ReadBoolean()
        ' This boolean is always written as True by writeToStream. It is read and discarded here
        ' so that every later field stays at the right offset.
        reader.ReadBoolean()
        _showSequence = reader.ReadBoolean()
        _scale = reader.ReadSingle()
        _showScaleRatio = reader.ReadBoolean()
        _ShowHoleLabels = reader.ReadBoolean()
        _HoleLabelColor = reader.ReadColor()
        _HoleLabelFont = reader.ReadFont()
        _ShowDelays = reader.ReadBoolean()
        _DelayLabelColor = reader.ReadColor()
        _DelayLabelFont = reader.ReadFont()
        _alignToRing = reader.ReadBoolean()
        _azimuth = reader.ReadDouble()
        ' The nullable slot index is stored as a presence flag, followed by the Int32 only when
        ' the flag is True. For example, an index of 3 is read as True then 3, and Nothing is read
        ' as a single False.
        _slotIndex = If(reader.ReadBoolean(), reader.ReadInt32(), New Integer?)
        _ShowSlotBoundary = reader.ReadBoolean()
        _Font = reader.ReadFont()
        ' When the flag is False, _gridSettings keeps its current value. On a new item that value
        ' is Nothing, so the GridSettings getter builds the defaults on first use.
        If reader.ReadBoolean() Then _gridSettings = New GridDisplaySettings(inputStream)
    End Sub

    ''' <summary>
    ''' Write this report item out to the provided stream
    ''' </summary>
    ''' <param name="outputStream">Stream to which this report item should be written</param>
    ''' <remarks></remarks>
    Public Overrides Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)

        ' The base class data comes first, matching the MyBase.ReadFromStream call that opens
        ' ReadFromStream.
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)

        Dim writer As New BinaryWriter(outputStream)
        writer.Write(_CURRENT_VERSION)
        writer.Write(_showGrid)
        ' A fixed True that fills the slot ReadFromStream reads and discards. Removing it would
        ' shift every later field.
        writer.Write(True)
        writer.Write(_showSequence)
        writer.Write(_scale)
        writer.Write(_showScaleRatio)
        writer.Write(_ShowHoleLabels)
        writer.Write(_HoleLabelColor)
        writer.Write(_HoleLabelFont)
        writer.Write(_ShowDelays)
        writer.Write(_DelayLabelColor)
        writer.Write(_DelayLabelFont)
        writer.Write(_alignToRing)
        writer.Write(_azimuth)
        ' Written as a flag, then the value only when the flag is set, which mirrors the If
        ' expression in ReadFromStream.
        writer.Write(_slotIndex.HasValue)
        If _slotIndex.HasValue Then
            writer.Write(_slotIndex.Value)
        End If
        writer.Write(_ShowSlotBoundary)
        writer.Write(_Font)
        ' This reads the property, not the field, so missing settings are first created as
        ' defaults and assigned through the setter, which also raises a GridSettings change. As a
        ' result the flag written here is True and the settings follow.
        writer.Write(GridSettings IsNot Nothing)
        If GridSettings IsNot Nothing Then
            GridSettings.Write(outputStream, saveAsReleaseVersion)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Builds a new renderer only when the slot, its ring and the ring's SlotParameters all exist;
    ''' otherwise the old renderer is left unchanged. Compass settings are not copied here and reach
    ''' the renderer only through their setters.
    ''' </summary>
    Private Sub SetupSlotRenderer(slotToShow As Slot, ringOfSlot As RingEntity)
        If slotToShow IsNot Nothing AndAlso ringOfSlot IsNot Nothing AndAlso ringOfSlot.SlotParameters IsNot Nothing Then
            _slotPatternRenderer = New SlotPatternRenderer2D(ringOfSlot.SlotParameters.SlotPattern)
            _slotPatternRenderer.ShowGrid = _showGrid

            _slotPatternRenderer.ShowSequenceLabels = _showSequence
            _slotPatternRenderer.DesiredScale = _scale
            _slotPatternRenderer.ShowScaleRatio = _showScaleRatio
            _slotPatternRenderer.ShowHoleLabels = _ShowHoleLabels
            _slotPatternRenderer.HoleLabelColor = _HoleLabelColor
            ' These fonts are scaled by the last factor given to ScaleFont, once one has been
            ' applied, because ScaleFont returns early when the factor has not changed.
            _slotPatternRenderer.HoleLabelFont = If(_fontScale > 0 AndAlso HoleLabelFont IsNot Nothing, ScaledHoleLabelFont(), HoleLabelFont)
            _slotPatternRenderer.ShowSlotBoundry = _ShowSlotBoundary
            ' Same rule as the hole label font: a scaled copy once a positive font scale has been
            ' stored, and the raw font otherwise.
            _slotPatternRenderer.DelayLabelFont = If(_fontScale > 0 AndAlso DelayLabelFont IsNot Nothing, ScaledDelayLabelFont(), DelayLabelFont)
            _slotPatternRenderer.DelayLabelColor = _DelayLabelColor
            _slotPatternRenderer.ShowDelayLabels = _ShowDelays
            _slotPatternRenderer.Azimuth = _azimuth
            _slotPatternRenderer.Font = If(_fontScale > 0 AndAlso Font IsNot Nothing, ScaledFont(), Font)


            _slotPatternRenderer.GridSettings = Me.GridSettings

            ' This has to run after the renderer is assigned, because UpdateSlotBaseRotation
            ' returns at once while _slotPatternRenderer is Nothing.
            UpdateSlotBaseRotation()

            ' Start setting up the delay values
            If slotToShow IsNot Nothing AndAlso slotToShow.Holes IsNot Nothing AndAlso slotToShow.Holes.Count > 0 Then
                _DelayValues = New Dictionary(Of String, String)()

                ' Delays are joined with a comma unless the current culture's decimal separator is
                ' a comma, in which case a semicolon is used. This keeps "12,5;25" readable as two
                ' values.
                Dim delimiter As Char = ","c
                If CultureHelper.GetNumberDecimalSeparator() = "," Then
                    delimiter = ";"c
                End If

                For Each aHole As Hole In slotToShow.Holes
                    Dim holeName As String = aHole.Id
                    ' A name is taken from the ring's naming convention before the charge check
                    ' below. Each unnamed hole therefore uses up a name, even if it is then
                    ' skipped for having no charges.
                    If String.IsNullOrEmpty(holeName) AndAlso ringOfSlot.HoleNamingConvention IsNot Nothing Then
                        holeName = ringOfSlot.HoleNamingConvention.GetNextName()
                    End If

                    If aHole.Charges Is Nothing OrElse aHole.Charges.Count <= 0 Then
                        Continue For
                    End If

                    ' The HashSet drops start times that are exactly equal. Charges at 0.5, 0.25
                    ' and 0.5 give the set {500, 250}.
                    Dim delayValues As New HashSet(Of Double)()
                    For Each charge As Charge In aHole.Charges
                        delayValues.Add(charge.startTime * 1000)
                    Next
                    ' Then run calculation
                    If delayValues.Count > 0 Then
                        Dim delayValueList As List(Of Double) = delayValues.ToList()
                        ' Sorted ascending and joined with the delimiter, so the set above becomes
                        ' "250,500" (or "250;500" in a comma-decimal culture). The doubles are
                        ' formatted with the current culture.
                        delayValueList.Sort()

                        ' key = hole name, value = delays
                        If _DelayValues.ContainsKey(holeName) Then
                            _DelayValues(holeName) = String.Join(delimiter, delayValueList)
                        Else
                            _DelayValues.Add(holeName, String.Join(delimiter, delayValueList))
                        End If
                    End If
                Next
                ' The dictionary is shared with the renderer, not copied here. When the slot has
                ' no holes, the new renderer receives no delay values at all.
                _slotPatternRenderer.DelayValues = _DelayValues
            Else
                _DelayValues = Nothing ' Reset delays
            End If

        End If
    End Sub

    ''' <summary>
    ''' Specifies whether to display the compass in this view
    ''' </summary>
    <Browsable(False)>
    Public Property ShowCompass() As Boolean
        Get
            ' Every setter from here on follows the same pattern: return early on an unchanged
            ' value, store it, pass it to the renderer only if one exists, then raise
            ' OnPropertyChanged with the property's own name.
            Return _showCompass
        End Get
        Set(value As Boolean)
            If _showCompass = value Then Return
            _showCompass = value
            If _slotPatternRenderer IsNot Nothing Then
                _slotPatternRenderer.ShowCompass = _showCompass
            End If
            OnPropertyChanged("ShowCompass")
        End Set
    End Property
    ''' <summary>
    ''' Each *_PROPERTY_IDENTIFIER constant holds the same text that its setter passes to
    ''' OnPropertyChanged.
    ''' </summary>
    Public Const SHOW_COMPASS_PROPERTY_IDENTIFIER As String = "ShowCompass"
    ''' <summary>
    ''' Compass settings are not part of the stream format, so an item read back from a stream
    ''' starts with their defaults.
    ''' </summary>
    Private _showCompass As Boolean

    <Browsable(False)>
    Public Property CompassLocation() As SectionRenderer2D.CompassLocationChoices
        Get
            Return _CompassLocation
        End Get
        Set(value As SectionRenderer2D.CompassLocationChoices)
            If _CompassLocation = value Then Return
            _CompassLocation = value
            If _slotPatternRenderer IsNot Nothing Then
                _slotPatternRenderer.CompassLocation = _CompassLocation
            End If
            OnPropertyChanged("CompassLocation")
        End Set
    End Property
    Public Const COMPASS_LOCATION_PROPERTY_IDENTIFIER As String = "CompassLocation"
    Private _CompassLocation As SectionRenderer2D.CompassLocationChoices

    ''' <summary>
    ''' Specifies the scale of the displayed compass relative to the default size
    ''' </summary>
    <Browsable(False)>
    Public Property CompassScale() As Single
        Get
            Return _compassScale
        End Get
        Set(value As Single)
            If _compassScale = value Then Return
            _compassScale = value
            If _slotPatternRenderer IsNot Nothing Then
                _slotPatternRenderer.CompassScale = _compassScale
            End If
            OnPropertyChanged("CompassScale")
        End Set
    End Property
    Public Const COMPASS_SCALE_PROPERTY_IDENTIFIER As String = "CompassScale"
    Private _compassScale As Single

    Public Property ShowGrid() As Boolean
        Get
            Return _showGrid
        End Get
        Set(value As Boolean)
            If _showGrid = value Then Return
            _showGrid = value
            If _slotPatternRenderer IsNot Nothing Then
                _slotPatternRenderer.ShowGrid = _showGrid
            End If
            OnPropertyChanged("ShowGrid")
        End Set
    End Property
    Public Const SHOW_GRID_PROPERTY_IDENTIFIER As String = "ShowGrid"
    Private _showGrid As Boolean

    ''' <summary>
    ''' Gets or sets a GridDisplaySettings object that specifies how the grid should be displayed over this view.
    ''' </summary>
    <Browsable(False)>
    Public Property GridSettings() As GridDisplaySettings
        Get
            ' Default grid: automatic step sizes, minor lines black at alpha 64, major lines black
            ' at alpha 128, Arial 10 axis labels, a black X axis and a red Y axis.
            If _gridSettings Is Nothing Then
                Dim newGridSettings As New GridDisplaySettings()
                With newGridSettings
                    .XAxisDisplaySettings.AutomaticStepSize = True
                    .YAxisDisplaySettings.AutomaticStepSize = True

                    .XAxisDisplaySettings.MinorLineStyle = New LineStyle2(Color.FromArgb(64, Color.Black), 1.0F, DashStyle.Solid)
                    .XAxisDisplaySettings.MajorLineStyle = New LineStyle2(Color.FromArgb(128, Color.Black), 1.0F, DashStyle.Solid)

                    .YAxisDisplaySettings.MinorLineStyle = New LineStyle2(Color.FromArgb(64, Color.Black), 1.0F, DashStyle.Solid)
                    .YAxisDisplaySettings.MajorLineStyle = New LineStyle2(Color.FromArgb(128, Color.Black), 1.0F, DashStyle.Solid)

                    .XAxisDisplaySettings.LabelTextStyle = New TextStyle() With {
                        .TextFont = New Font("Arial", 10)
                    }
                    .YAxisDisplaySettings.LabelTextStyle = New TextStyle() With {
                        .TextFont = New Font("Arial", 10)
                    }

                    .XAxisDisplaySettings.AxisLineStyle = New LineStyle2(Color.Black, 1, DashStyle.Solid)
                    .YAxisDisplaySettings.AxisLineStyle = New LineStyle2(Color.Red, 1, DashStyle.Solid)

                    .XAxisDisplaySettings.ShowAxis = True
                    .YAxisDisplaySettings.ShowAxis = True
                End With
                ' Assigning through the setter rather than the field passes the defaults to any
                ' existing renderer and raises the GridSettings notification.
                Me.GridSettings = newGridSettings
            End If

            Return _gridSettings
        End Get
        Set(value As GridDisplaySettings)
            ' Object.Equals returns True for the same reference, for two Nothing values, or when
            ' the type's Equals override reports a match. In those cases nothing is stored or
            ' raised.
            If Object.Equals(value, _gridSettings) Then Return
            _gridSettings = value
            If _slotPatternRenderer IsNot Nothing Then
                _slotPatternRenderer.GridSettings = _gridSettings
            End If
            OnPropertyChanged("GridSettings")
        End Set
    End Property
    Public Const PI_GRID_SETTINGS As String = "GridSettings"
    Private _gridSettings As GridDisplaySettings

    ''' <summary>
    ''' This acts on the field, not the property, so it does nothing until grid settings exist. It
    ''' does not create the defaults.
    ''' </summary>
    Public Sub MonitorDisplaySettingsChanges() ' Slot does not have to be able to monitor orientation change
        If _gridSettings IsNot Nothing Then
            Call _gridSettings.AddNestedPropertyChangedHandlers(AddressOf OnDisplaySettingsUpdated)
        End If
    End Sub

    Public Sub StopMonitoringDisplaySettingsChanges()
        If _gridSettings IsNot Nothing Then
            ' Detaches from whatever object _gridSettings holds when this is called. The attach
            ' and detach calls therefore need to see the same settings object.
            Call _gridSettings.RemoveNestedPropertyChangedHandlers(AddressOf OnDisplaySettingsUpdated)
        End If
    End Sub

    Public Sub OnDisplaySettingsUpdated(sender As Object, e As EventArgs)
        ' Any nested change inside the grid settings is reported as a change of the whole
        ' GridSettings property.
        OnPropertyChanged(PI_GRID_SETTINGS)
    End Sub

    ''' <summary>
    ''' Gets or sets the specific slot index for which this item displays the slot pattern of.
    ''' </summary>
    Public Property SpecificSlotIndex() As Integer?
        Get
            Return _slotIndex
        End Get
        Set(value As Integer?)
            ' When both the old and new values are Nothing, the setter does nothing and raises no
            ' notification.
            If value.HasValue OrElse _slotIndex.HasValue Then
                If Nullable.Equals(value, _slotIndex) Then Return
                _slotIndex = value
                ' Dropping the renderer makes the next Draw rebuild it for the new slot, or for
                ' the ring context when the index has been cleared.
                _slotPatternRenderer = Nothing
                If _slotIndex.HasValue = False Then
                    assignContext()
                End If

                ' RingContext is computed from _slotIndex, so it is reported as changed together
                ' with SpecificSlotIndex.
                OnPropertyChanged("RingContext")
                OnPropertyChanged("SpecificSlotIndex")
            End If

        End Set
    End Property
    Public Const SPECIFIC_SLOT_INDEX_PROPERTY_IDENTIFIER As String = "SpecificSlotIndex"
    Private _slotIndex As Integer?

    ''' <summary>
    ''' Gets whether the slot view is bound to a ring. If set to false, then the SpecificSlotIndex
    ''' property is set and the view is bound to a specific slot, independent of ring loc param context.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property RingContext() As Boolean
        Get
            ' True only when no fixed slot index is set and a ring is assigned. An index of 2
            ' gives False even if _ring exists.
            Return Not _slotIndex.HasValue AndAlso _ring IsNot Nothing
        End Get
    End Property
    Public Const RING_CONTEXT_PROPERTY_IDENTIFIER As String = "RingContext"

    Public Property ShowSequence() As Boolean
        Get
            Return _showSequence
        End Get
        Set(value As Boolean)
            If _showSequence = value Then Return
            _showSequence = value
            If _slotPatternRenderer IsNot Nothing Then
                _slotPatternRenderer.ShowSequenceLabels = _showSequence
            End If
            OnPropertyChanged("ShowSequence")
        End Set
    End Property
    Public Const SHOW_SEQUENCE_PROPERTY_IDENTIFIER As String = "ShowSequence"
    Private _showSequence As Boolean

    ''' <summary>
    ''' Gets or sets the scale at which this view should be displayed.
    ''' </summary>
    <TypeConverter(GetType(ScaleTypeConverter))>
    Public Property Scale() As Single
        Get
            Return _scale
        End Get
        Set(value As Single)
            If _scale = value Then Return
            ' Negative values are not stored, but the renderer update and the notification still
            ' run. Setting -1 while the scale is 2 leaves 2 and still raises "Scale".
            If value >= 0 Then
                _scale = value
            End If
            If _slotPatternRenderer IsNot Nothing Then
                _slotPatternRenderer.DesiredScale = _scale
            End If
            OnPropertyChanged("Scale")
        End Set
    End Property
    Public Const SCALE_PROPERTY_IDENTIFIER As String = "Scale"
    Protected _scale As Single

    Public Property ShowScaleRatio() As Boolean
        Get
            Return _showScaleRatio
        End Get
        Set(value As Boolean)
            If _showScaleRatio = value Then Return
            _showScaleRatio = value
            If _slotPatternRenderer IsNot Nothing Then
                _slotPatternRenderer.ShowScaleRatio = _showScaleRatio
            End If
            OnPropertyChanged("ShowScaleRatio")
        End Set
    End Property
    Public Const SHOW_SCALE_RATIO_PROPERTY_IDENTIFIER As String = "ShowScaleRatio"
    Private _showScaleRatio As Boolean

    ''' <summary>
    ''' Gets the viewport used to display this slot. If no viewport has been calculated then this property returns Nothing.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property Viewport() As Viewport2D
        Get
            If _slotPatternRenderer Is Nothing Then
                Return Nothing
            Else
                ' Draw clears the renderer's viewport before every draw, so this returns whatever
                ' the renderer holds after its last Draw.
                Return _slotPatternRenderer.Viewport
            End If
        End Get
    End Property

    ''' <summary>
    ''' Specifies the Azimuth at which this view should be displayed
    ''' </summary>
    <TypeConverter(GetType(AngleDegreeTypeConverter))>
    Public Property Azimuth() As Double
        Get
            Return _azimuth
        End Get
        Set(value As Double)
            ' The comparison uses the raw value, while the stored value is reduced modulo 360.
            ' Setting 370 stores 10, so setting 370 again runs the setter again.
            If _azimuth = value Then Return
            ' VB Mod on a Double keeps the sign of the dividend: 370 becomes 10, 720 becomes 0 and
            ' -30 stays -30.
            _azimuth = (value Mod 360)
            If _slotPatternRenderer IsNot Nothing Then
                _slotPatternRenderer.Azimuth = _azimuth
            End If
            OnPropertyChanged("Azimuth")
        End Set
    End Property
    Public Const AZIMUTH_PROPERTY_IDENTIFIER As String = "Azimuth"
    Private _azimuth As Double

    Public Property AlignToRing() As Boolean
        Get
            Return _alignToRing
        End Get
        Set(value As Boolean)
            ' This setter has no equality check. Every assignment recomputes the base rotation and
            ' raises AlignToRing, and the rotation applies only when a renderer exists.
            _alignToRing = value
            UpdateSlotBaseRotation()
            OnPropertyChanged("AlignToRing")
        End Set
    End Property
    Public Const ALIGN_SLOT_TO_RING_PROPERTY_IDENTIFIER As String = "AlignToRing"
    Private _alignToRing As Boolean

    Public Property HoleLabelFont() As Font
        Get
            Return _HoleLabelFont
        End Get
        Set(value As Font)
            ' Fonts are compared by reference, so assigning an equal but separate Font object
            ' still counts as a change.
            If _HoleLabelFont Is value Then Return
            _HoleLabelFont = value
            If _slotPatternRenderer IsNot Nothing Then
                ' The renderer receives a copy scaled by the current _fontScale, not the assigned
                ' font itself.
                _slotPatternRenderer.HoleLabelFont = ScaledHoleLabelFont()
            End If
            OnPropertyChanged("HoleLabelFont")
        End Set
    End Property
    Public Const HOLE_LABEL_FONT_PROPERTY_IDENTIFIER As String = "HoleLabelFont"
    Private _HoleLabelFont As Font

    Public Property HoleLabelColor() As Color
        Get
            Return _HoleLabelColor
        End Get
        Set(value As Color)
            ' Color equality also compares the color's name and kind. A named color and the same
            ' ARGB made with FromArgb count as different here.
            If _HoleLabelColor <> value Then
                _HoleLabelColor = value

                If _slotPatternRenderer IsNot Nothing Then
                    _slotPatternRenderer.HoleLabelColor = _HoleLabelColor
                End If
                OnPropertyChanged("HoleLabelColor")
            End If
        End Set
    End Property
    Public Const HOLE_LABEL_COLOR_PROPERTY_IDENTIFIER As String = "HoleLabelColor"
    Private _HoleLabelColor As Color

    Public Property ShowHoleLabels() As Boolean
        Get
            Return _ShowHoleLabels
        End Get
        Set(value As Boolean)
            If _ShowHoleLabels = value Then Return
            _ShowHoleLabels = value

            If _slotPatternRenderer IsNot Nothing Then
                _slotPatternRenderer.ShowHoleLabels = _ShowHoleLabels
            End If
            OnPropertyChanged("ShowHoleLabels")
        End Set
    End Property
    Public Const SHOW_HOLE_LABELS_PROPERTY_IDENTIFIER As String = "ShowHoleLabels"
    Private _ShowHoleLabels As Boolean

    Public Property ShowSlotBoundary() As Boolean
        Get
            Return _ShowSlotBoundary
        End Get
        Set(value As Boolean)
            If _ShowSlotBoundary = value Then Return
            _ShowSlotBoundary = value

            If _slotPatternRenderer IsNot Nothing Then
                _slotPatternRenderer.ShowSlotBoundry = _ShowSlotBoundary
            End If
            OnPropertyChanged("ShowSlotBoundary")
        End Set
    End Property
    Public Const SHOW_SLOT_BOUNDARY_PROPERTY_IDENTIFIER As String = "ShowSlotBoundary"
    Private _ShowSlotBoundary As Boolean

    Public Property DelayLabelFont() As Font
        Get
            Return _DelayLabelFont
        End Get
        Set(value As Font)
            If _DelayLabelFont Is value Then Return
            _DelayLabelFont = value
            If _slotPatternRenderer IsNot Nothing Then
                _slotPatternRenderer.DelayLabelFont = ScaledDelayLabelFont()
            End If
            OnPropertyChanged("DelayLabelFont")
        End Set
    End Property
    Public Const DELAY_LABEL_FONT_PROPERTY_IDENTIFIER As String = "DelayLabelFont"
    Private _DelayLabelFont As Font

    Public Property DelayLabelColor() As Color
        Get
            Return _DelayLabelColor
        End Get
        Set(value As Color)
            If _DelayLabelColor = value Then Return
            _DelayLabelColor = value
            If _slotPatternRenderer IsNot Nothing Then
                _slotPatternRenderer.DelayLabelColor = _DelayLabelColor
            End If
            OnPropertyChanged("DelayLabelColor")
        End Set
    End Property
    Public Const DELAY_LABEL_COLOR_PROPERTY_IDENTIFIER As String = "DelayLabelColor"
    Private _DelayLabelColor As Color

    Public Property ShowDelays() As Boolean
        Get
            Return _ShowDelays
        End Get
        Set(value As Boolean)
            If _ShowDelays = value Then Return
            _ShowDelays = value
            If _slotPatternRenderer IsNot Nothing Then
                _slotPatternRenderer.ShowDelayLabels = _ShowDelays
            End If
            OnPropertyChanged("ShowDelays")
        End Set
    End Property
    Public Const SHOW_DELAY_LABELS_PROPERTY_IDENTIFIER As String = "ShowDelays"
    Private _ShowDelays As Boolean

    Public Property Font() As Font
        Get
            Return _Font
        End Get
        Set(value As Font)
            If _Font Is value Then Return
            _Font = value
            If _slotPatternRenderer IsNot Nothing Then
                _slotPatternRenderer.Font = ScaledFont()
            End If
            OnPropertyChanged("Font")
        End Set
    End Property
    Public Const FONT_PROPERTY_IDENTIFIER As String = "Font"
    ''' <summary>
    ''' _fontScale stays zero until ScaleFont stores a factor, and SetupSlotRenderer uses the
    ''' unscaled fonts while it is not positive.
    ''' </summary>
    Private _Font As Font ' The font of any text appearing in the section.
    Private _fontScale As Single

    Protected Overrides Sub ContextChanged()
        MyBase.ContextChanged()
        ' A new context can mean a different ring, so the renderer is rebuilt on the next Draw.
        _slotPatternRenderer = Nothing
    End Sub

    Public Overrides ReadOnly Property Context() As IReportItem.ItemContext
        Get
            ' A fixed slot index detaches the item from context: it reports None, and the Slot
            ' context only while no index is set.
            If Not _slotIndex.HasValue Then
                Return IReportItem.ItemContext.Slot
            Else
                Return IReportItem.ItemContext.None
            End If
        End Get
    End Property

    Private Sub SetupSlotRenderer()
        If RingContext Then
            ' In ring context the slot comes from the context ring. The renderer stays Nothing if
            ' that ring has no Ring object.
            If _ring IsNot Nothing AndAlso _ring.Ring IsNot Nothing Then SetupSlotRenderer(_ring.Ring.Slot, _ring)
        ElseIf _slotIndex.HasValue Then
                ' With a fixed index, the ring set is searched for the ring holding that slot. If
                ' none is found the method returns, and Draw then shows the out-of-range message.
                Dim ringWidthSlotIndex As RingEntity = _ringSet.FindRingWithSlotIndex(_slotIndex.Value)
                If ringWidthSlotIndex Is Nothing Then Return

                Dim ringSlot As Slot = ringWidthSlotIndex.Ring.Slot
                If ringWidthSlotIndex IsNot Nothing Then
                    SetupSlotRenderer(ringSlot, ringWidthSlotIndex)
                End If

        End If
    End Sub

    Public Overrides Sub Draw(g As Graphics)
        ' Moves the origin to the item's center, so everything below draws around (0,0). An item
        ' at (100,50) with size 200x80 gets its origin at (200,90).
        g.TranslateTransform(Location.X + Size.Width / 2, Location.Y + Size.Height / 2)

        If _slotPatternRenderer Is Nothing Then
            SetupSlotRenderer()
        End If

        ' Try to render the slot pattern, if something goes wrong (which would be weird) then tell the user
        ' to relocate the slot field they are interested in.
        If _slotPatternRenderer IsNot Nothing Then
            DrawBackground_CenterOrigin(g)
            ' The bounds are centered on the new origin. With a size of 200x80 they start at
            ' (-100,-40). For a width of 201, CInt(100.5) rounds to the even value 100, so the
            ' left edge is -100.
            _slotPatternRenderer.Bounds = New RectangleF(New Point(-CInt(_size.Width / 2), -CInt(_size.Height / 2)), _size)
            ' Clearing the viewport before each draw means it is never reused from an earlier
            ' call.
            _slotPatternRenderer.Viewport = Nothing
            _slotPatternRenderer.Draw(g, True)
            DrawBorderAtOrigin_CenterOrigin(g)
        ElseIf _slotIndex.HasValue Then
                ' The renderer could not be built for the fixed index. The message appears only
                ' when no ring holds that index; if a ring is found but has no slot parameters,
                ' nothing is drawn.
                Dim associatedRing As RingEntity = _ringSet.FindRingWithSlotIndex(_slotIndex.Value)
                If associatedRing Is Nothing Then
                    g.DrawSafeRectangle(Pens.Red, New Rectangle(New Point(-CInt(_size.Width / 2), -CInt(_size.Height / 2)), _size))
                    Using errorFont As New Font("Arial", 12)
                    Dim errorString As String = "Slot index is out of range."
                    ' The text is measured with the item's width as the wrap limit, then drawn in
                    ' a rectangle of the rounded-up size centered on the origin.
                    Dim errorStringSize As SizeF = g.MeasureString(errorString, errorFont, Size.Width)
                    g.DrawString(errorString, errorFont, Brushes.DarkRed, New Rectangle(New Point(-CInt(Math.Ceiling(errorStringSize.Width / 2)), -CInt(Math.Ceiling(errorStringSize.Height / 2))), New Size(CInt(Math.Ceiling(errorStringSize.Width)), CInt(Math.Ceiling(errorStringSize.Height)))))
                    End Using
                End If
        Else
            ' No index and no ring gives the message. If a ring exists but the renderer still
            ' could not be built, nothing is drawn.
            If Not RingContext Then
                g.DrawSafeRectangle(Pens.Red, New Rectangle(New Point(-CInt(_size.Width / 2), -CInt(_size.Height / 2)), _size))
                Using errorFont As New Font("Arial", 12)
                Dim errorString As String = "No ring is currently defined for this view."
                Dim errorStringSize As SizeF = g.MeasureString(errorString, errorFont, Size.Width)
                g.DrawString(errorString, errorFont, Brushes.DarkRed, New Rectangle(New Point(-CInt(Math.Ceiling(errorStringSize.Width / 2)), -CInt(Math.Ceiling(errorStringSize.Height / 2))), New Size(CInt(Math.Ceiling(errorStringSize.Width)), CInt(Math.Ceiling(errorStringSize.Height)))))
                End Using
            End If
        End If

        ' Applies the opposite of the offset from the top of Draw. The two translations have to
        ' stay paired, or the caller's graphics state is left shifted.
        g.TranslateTransform(0 - Location.X - Size.Width / 2, 0 - Location.Y - Size.Height / 2)
    End Sub

    Private Sub UpdateSlotBaseRotation()
        If _slotPatternRenderer Is Nothing Then Return

        If _alignToRing AndAlso _slotIndex.HasValue Then
            Dim ringWithSlotIndex = _ringSet.FindRingWithSlotIndex(_slotIndex.Value)
            If ringWithSlotIndex Is Nothing Then Return
            ' The ring azimuth is in radians and is converted to degrees. Mod binds tighter than
            ' subtraction, so a ring azimuth of π/2 gives 90 Mod 360 = 90 and a base rotation of
            ' 270, while an azimuth of 0 gives 360.
            _slotPatternRenderer.BaseRotation = 360 - ringWithSlotIndex.Azimuth * (180 / Math.PI) Mod 360
        ElseIf _alignToRing AndAlso Not _slotIndex.HasValue AndAlso _ring IsNot Nothing Then
            _slotPatternRenderer.BaseRotation = 360 - _ring.Azimuth * (180 / Math.PI) Mod 360
        Else
            ' No alignment is applied when AlignToRing is off, when the index finds no ring, or
            ' when there is no context ring.
            _slotPatternRenderer.BaseRotation = 0.0F
        End If
    End Sub

    ''' <summary>
    ''' Adds property-editor entries on top of the base list, grouped by category, each naming a
    ''' public property by its exact name. Compass and grid settings are marked Browsable(False) and
    ''' are not added.
    ''' </summary>
    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()

        Dim showGridItem As New PropertySettings("ShowGrid")
        showGridItem.DisplayName = My.Resources.UI_Strings.str_Show_Grid
        showGridItem.Description = ""
        showGridItem.Category = My.Resources.UI_Strings.str_Grid
        _propertySettingsList.Add(showGridItem)

        Dim showSequenceItem As New PropertySettings("ShowSequence")
        showSequenceItem.DisplayName = My.Resources.UI_Strings.str_Show_Sequence
        showSequenceItem.Description = ""
        showSequenceItem.Category = My.Resources.UI_Strings.str_Sequence
        _propertySettingsList.Add(showSequenceItem)

        Dim scaleItem As New PropertySettings("Scale")
        scaleItem.DisplayName = My.Resources.UI_Strings.str_Scale1
        scaleItem.Description = ""
        scaleItem.Category = My.Resources.UI_Strings.str_Slot
        _propertySettingsList.Add(scaleItem)

        Dim showScaleRatioItem As New PropertySettings("ShowScaleRatio")
        showScaleRatioItem.DisplayName = My.Resources.UI_Strings.str_Show_Scale_Ratio
        showScaleRatioItem.Description = ""
        showScaleRatioItem.Category = My.Resources.UI_Strings.str_Slot
        _propertySettingsList.Add(showScaleRatioItem)

        Dim showHoleLabelItem As New PropertySettings("ShowHoleLabels")
        showHoleLabelItem.DisplayName = My.Resources.UI_Strings.str_Show_Hole_Labels
        showHoleLabelItem.Description = My.Resources.UI_Strings.str_Display_the_name_associated_with_each
        showHoleLabelItem.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(showHoleLabelItem)

        Dim holeLabelFontItem As New PropertySettings("HoleLabelFont")
        holeLabelFontItem.DisplayName = My.Resources.UI_Strings.str_Hole_Label_Font
        holeLabelFontItem.Description = My.Resources.UI_Strings.str_The_font_used_in_displaying_the_hole
        holeLabelFontItem.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(holeLabelFontItem)

        Dim HoleLabelColorItem As New PropertySettings("HoleLabelColor")
        HoleLabelColorItem.DisplayName = My.Resources.UI_Strings.str_Hole_Label_Font_Color
        HoleLabelColorItem.Description = My.Resources.UI_Strings.str_The_color_used_to_draw_the_hole_labels
        HoleLabelColorItem.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(HoleLabelColorItem)

        Dim showSlotBoundaryItem As New PropertySettings("ShowSlotBoundary")
        showSlotBoundaryItem.DisplayName = My.Resources.UI_Strings.str_Show_Slot_Boundary
        showSlotBoundaryItem.Description = My.Resources.UI_Strings.str_Display_the_boundary_line_around_the
        showSlotBoundaryItem.Category = My.Resources.UI_Strings.str_Slot
        _propertySettingsList.Add(showSlotBoundaryItem)

        Dim delayLabelFontItem As New PropertySettings("DelayLabelFont")
        delayLabelFontItem.DisplayName = My.Resources.UI_Strings.str_Delay_Font
        delayLabelFontItem.Description = My.Resources.UI_Strings.str_The_font_used_in_displaying_the_Delay
        delayLabelFontItem.Category = My.Resources.UI_Strings.str_Delays
        _propertySettingsList.Add(delayLabelFontItem)

        Dim delayLabelFontColorItem As New PropertySettings("DelayLabelColor")
        delayLabelFontColorItem.DisplayName = My.Resources.UI_Strings.str_Delay_Font_Color
        delayLabelFontColorItem.Description = My.Resources.UI_Strings.str_The_color_used_to_draw_the_delay_text
        delayLabelFontColorItem.Category = My.Resources.UI_Strings.str_Delays
        _propertySettingsList.Add(delayLabelFontColorItem)

        Dim showDelayItem As New PropertySettings("ShowDelays")
        showDelayItem.DisplayName = My.Resources.UI_Strings.str_Show_Delay_Values
        showDelayItem.Description = My.Resources.UI_Strings.str_Display_the_delay_value_of_each_hole
        showDelayItem.Category = My.Resources.UI_Strings.str_Delays
        _propertySettingsList.Add(showDelayItem)

        Dim azimuthItem As New PropertySettings("Azimuth")
        azimuthItem.DisplayName = My.Resources.UI_Strings.str_Azimuth
        azimuthItem.Description = My.Resources.UI_Strings.str_The_azimuth_of_the_slot_being
        azimuthItem.Category = My.Resources.UI_Strings.str_Slot
        _propertySettingsList.Add(azimuthItem)

        Dim specificSlotIndexItem As New PropertySettings("SpecificSlotIndex")
        specificSlotIndexItem.DisplayName = My.Resources.UI_Strings.str_Specific_Slot_Index
        specificSlotIndexItem.Description = My.Resources.UI_Strings.str_Enter_the_index_of_the_slot_that_needs
        specificSlotIndexItem.Category = My.Resources.UI_Strings.str_Slot
        _propertySettingsList.Add(specificSlotIndexItem)

        Dim slotRenderItem As New PropertySettings("AlignToRing")
        slotRenderItem.DisplayName = My.Resources.UI_Strings.str_Align_slot_to_ring
        slotRenderItem.Description = My.Resources.UI_Strings.str_Rotate_the_slot_view_so_that_the_axis_is
        slotRenderItem.Category = My.Resources.UI_Strings.str_Slot
        _propertySettingsList.Add(slotRenderItem)

        Dim slotPatternFont As New PropertySettings("Font")
        slotPatternFont.DisplayName = My.Resources.UI_Strings.str_Font
        slotPatternFont.Category = My.Resources.UI_Strings.str_Appearance
        _propertySettingsList.Add(slotPatternFont)

    End Sub

    ''' <summary>
    ''' Returns a scaled delay label font
    ''' </summary>
    ''' <returns></returns>
    Private Function ScaledDelayLabelFont() As Font
        ' Returns a new Font whose size is multiplied by _fontScale and whose family, style, unit,
        ' character set and vertical flag are kept. A 10 pt font with a factor of 1.5 becomes 15
        ' pt. Each call creates a new Font object.
        Return New Font(DelayLabelFont.FontFamily,
        DelayLabelFont.Size * _fontScale,
        DelayLabelFont.Style,
        DelayLabelFont.Unit,
        DelayLabelFont.GdiCharSet,
        DelayLabelFont.GdiVerticalFont)

    End Function
    ''' <summary>
    ''' Same scaling as ScaledDelayLabelFont, applied to the hole label font.
    ''' </summary>
    Private Function ScaledHoleLabelFont() As Font
        Return New Font(HoleLabelFont.FontFamily,
        HoleLabelFont.Size * _fontScale,
        HoleLabelFont.Style,
        HoleLabelFont.Unit,
        HoleLabelFont.GdiCharSet,
        HoleLabelFont.GdiVerticalFont)

    End Function

    ''' <summary>
    ''' Same scaling, applied to the general text font.
    ''' </summary>
    Private Function ScaledFont() As Font
        Return New Font(Font.FontFamily,
                        Font.Size * _fontScale,
                        Font.Style,
                        Font.Unit,
                        Font.GdiCharSet,
                        Font.GdiVerticalFont)
    End Function

    Public Sub ScaleFont(factor As Single) Implements IDrawsStringItem.ScaleFont
        ' _fontScale is stored only while a renderer exists, so a factor passed before the
        ' renderer has been built is not kept.
        If _slotPatternRenderer Is Nothing Then Return
        ' Repeating the current factor does nothing, so the renderer is not given new font objects
        ' for the same scale.
        If _fontScale = factor Then Return

        _fontScale = factor

        'Any custom rendering performed by _slotPatternRenderer
        'will be scaled automatically.
        _slotPatternRenderer.DelayLabelFont = ScaledDelayLabelFont()
        _slotPatternRenderer.HoleLabelFont = ScaledHoleLabelFont()
        _slotPatternRenderer.Font = ScaledFont()

    End Sub

    Public Overrides ReadOnly Property ItemName() As String
        Get
            ' The display name shown for this item comes from the localized UI string resources.
            Return My.Resources.UI_Strings.str_Slot_View
        End Get
    End Property
End Class
