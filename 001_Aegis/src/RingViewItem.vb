Imports System.ComponentModel
Imports System.Drawing
Imports System.Runtime.CompilerServices
Imports System.Runtime.Serialization
Imports calmeZo.Aegis.UI.Dialogs
Imports calmeZo.Aegis.UI.Menus
Imports calmeZo.Aegis.UI.Reps
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Serialization.Binary
Imports UUBase
Imports UUBase.Common.ObjectStyles
Imports UUBase.Common.Positioning
Imports UUBase.Common.Sorting
Imports PropertySettings = DevComponents.DotNetBar.PropertySettings

''' <summary>
''' This is the report item for the 2D ring section. Each setting is held either in a field here
''' or in DisplaySettings, and setup2dRing copies it onto a new RingRenderer2D. Setters push
''' simple values into the live renderer; settings that shape the section rebuild it.
''' </summary>
Public Class RingViewItem
    Inherits CadViewItem
    Implements IContainSettingsCoordinator

    ''' <summary>
    ''' Set directly by ReadFromStream rather than through the property, so loading a view with
    ''' centering on does not move the center. The next setup2dRing applies the centering through
    ''' MyBase.Center.
    ''' </summary>
    Private _IsViewCenteredOnRing As Boolean

    Public Const PI_IS_VIEW_CENTERED_ON_RING As String = "IsViewCenteredOnRing"
    Public Property IsViewCenteredOnRing As Boolean
        Get
            Return _IsViewCenteredOnRing
        End Get
        Set(value As Boolean)
            ' Assigning the value the flag already has does nothing, so this setter cannot
            ' re-center after the ring changes. While the flag stays on, each setup2dRing
            ' re-centers instead.
            If (IsViewCenteredOnRing <> value) Then
                _IsViewCenteredOnRing = value

                ' The flag is stored first. MyBase.Center is then used, because the overridden
                ' setter would discard the value now that centering is on. Turning the flag
                ' off also moves the view to the ring center once; after that, Center sets are
                ' accepted again.
                If (Not _section2d Is Nothing) Then
                    ' This is a direct CType, so _section2d must hold a RingRenderer2D here, which
                    ' is what setup2dRing stores in it. Before the first build the block is
                    ' skipped and only the flag changes.
                    Dim sec1 As RingRenderer2D = CType(_section2d, RingRenderer2D)
                    MyBase.Center = sec1.CenterPointOfRing
                End If

                ' Raised whenever the flag changes, whether or not a renderer exists yet.
                OnPropertyChanged(NameOf(IsViewCenteredOnRing))
            End If
        End Set
    End Property

    Public Overrides Property Center As PointF
        Get
            Return MyBase.Center
        End Get
        Set(value As PointF)
            ' NaN coordinates are dropped, and so is every set while IsViewCenteredOnRing is
            ' on. Code that must move the center in that mode, such as setup2dRing and the
            ' IsViewCenteredOnRing setter, goes through MyBase.Center instead.
            If Single.IsNaN(value.X) OrElse Single.IsNaN(value.Y) OrElse (IsViewCenteredOnRing) Then Exit Property

            ' Accepted values reach the base Center exactly as given, with no clamping or
            ' rounding.
            MyBase.Center = value

        End Set
    End Property

    ''' <summary>
    ''' Neither writeToStream nor ReadFromStream touches this field. A loaded item therefore holds
    ''' Nothing here until a model is assigned again.
    ''' </summary>
    Private _RemoteDrillingModel As RemoteDrillingModel
    Public Const PI_REMOTE_DRILLING_MODEL As String = "RemoteDrillingModel" 'Not Saved
    ''' <summary>
    ''' Write-only, and buildPropertySettingsList adds no entry for it, so the property grid never
    ''' shows it. The model reaches a renderer only when setup2dRing copies it.
    ''' </summary>
    Public WriteOnly Property RemoteDrillingModel As RemoteDrillingModel
        Set(value As RemoteDrillingModel)
            ' Every assignment rebuilds the renderer, even when the same model is passed
            ' again.
            _RemoteDrillingModel = value
            ' setup2dRing returns early while there is no ring. A model assigned before the ring
            ' exists is kept in the field, and the next successful build hands it to the renderer.
            setup2dRing()

            OnPropertyChanged(NameOf(RemoteDrillingModel))

        End Set
    End Property

    Public Const SHOW_HOLES_PROPERTY_IDENTIFIER As String = "ShowHoles"
    ''' <summary>
    ''' Starts True in every new instance. ReadFromStream replaces it with the saved value; the
    ''' default constructor leaves it True.
    ''' </summary>
    Protected _showHoles As Boolean = True
    Public Property ShowHoles As Boolean
        Get
            Return _showHoles
        End Get
        Set(value As Boolean)
            If (_showHoles <> value) Then
                _showHoles = value
                ' This pattern repeats in the setters below. The field is the value
                ' setup2dRing copies onto each new renderer. The push here only updates the
                ' renderer that exists now, and it is skipped before the first build.
                If (Not _section2d Is Nothing) Then CType(_section2d, RingRenderer2D).ShowHoles = _showHoles
                OnPropertyChanged(NameOf(ShowHoles))
            End If
        End Set
    End Property

    Public Const SHOW_HOLE_IDS_PROPERTY_IDENTIFIER As String = "ShowHoleIds"
    Public Property ShowHoleIds As Boolean
        Get
            ' This is backed by the inherited _showText and the base renderer's ShowText, not
            ' by a field of this class.
            Return _showText
        End Get
        Set(value As Boolean)
            If (_showText <> value) Then
                _showText = value
                ' No cast is used here, because ShowText belongs to the declared type of
                ' _section2d. HoleIdsTransparentBackground below reaches TextBackgroundTransparent
                ' the same way.
                If (Not _section2d Is Nothing) Then _section2d.ShowText = _showText
                OnPropertyChanged(NameOf(ShowHoleIds))
            End If
        End Set
    End Property

    Public Const HOLE_IDS_TRANSPARENT_BACKGROUND_PROPERTY_IDENTIFIER As String = "HoleIdsTransparentBackground"
    ''' <summary>
    ''' Exposed as HoleIdsTransparentBackground. setup2dRing copies it to the renderer's
    ''' TextBackgroundTransparent, and it is saved right after the hole length rounding precision.
    ''' </summary>
    Private _TextBackgroundTransparent As Boolean
    Public Property HoleIdsTransparentBackground As Boolean
        Get
            Return _TextBackgroundTransparent
        End Get
        Set(value As Boolean)
            If _TextBackgroundTransparent <> value Then
                _TextBackgroundTransparent = value
                If _section2d IsNot Nothing Then _section2d.TextBackgroundTransparent = _TextBackgroundTransparent
                OnPropertyChanged(NameOf(HoleIdsTransparentBackground))
            End If
        End Set
    End Property

    Public Const HOLESCALE_PROPERTY_IDENTIFIER As String = "HoleScale"
    ''' <summary>
    ''' 1.0 after the default constructor. ReadFromStream assigns the field directly, so the
    ''' setter's positive-only rule applies to grid and code assignments but not to values read from
    ''' a stream.
    ''' </summary>
    Protected _HoleScale As Single
    Public Property HoleScale As Single
        Get
            Return _HoleScale
        End Get
        Set(value As Single)
            ' The comparison is exact, so any difference in the Single, however small, counts as a
            ' change and reaches the renderer.
            If _HoleScale <> value Then
                ' Zero and negative values keep the old scale, yet the renderer is still
                ' updated and PropertyChanged is still raised. For example, a scale of 1.5 set
                ' to 0 stays 1.5.
                If value > 0 Then _HoleScale = value
                ' The field is pushed rather than value. After a refused value, the renderer is
                ' given the scale that was kept.
                If (Not _section2d Is Nothing) Then CType(_section2d, RingRenderer2D).HoleScale = _HoleScale
                ' The live renderer's collar pivot line scale follows HoleScale here.
                ' setup2dRing takes it from the collar pivot line style's Thickness instead,
                ' so the two can differ until the next rebuild.
                If Not _section2d Is Nothing Then CType(_section2d, RingRenderer2D).HoleCollarPivotLineScale = _HoleScale
                OnPropertyChanged(NameOf(HoleScale))
            End If
        End Set
    End Property

    Public Const HOLE_LINE_COLOR_PROPERTY_IDENTIFIER As String = "HoleLineColor"
    ''' <summary>
    ''' The constructor sets no default here, so a new item starts at Color.Empty until a color is
    ''' assigned or read from a stream.
    ''' </summary>
    Private _HoleLineColor As Color
    Public Property HoleLineColor As Color
        Get
            Return _HoleLineColor
        End Get
        Set(value As Color)
            ' Color equality also compares how a color was made. Color.Red and
            ' Color.FromArgb(255, 0, 0) are not equal, so choosing the same shade by another
            ' route still raises PropertyChanged.
            If (_HoleLineColor <> value) Then
                _HoleLineColor = value
                ' On the renderer this value is called HoleColor. setup2dRing copies the same
                ' field to the same renderer property on every rebuild.
                If Not _section2d Is Nothing Then CType(_section2d, RingRenderer2D).HoleColor = _HoleLineColor
                OnPropertyChanged(NameOf(HoleLineColor))
            End If
        End Set
    End Property


    Public Const HOLE_LINE_STYLE_PROPERTY_IDENTIFIER As String = "HoleLineStyle"
    ''' <summary>
    ''' Saved as its Int32 value, right after HoleLineColor, in the version 6 values.
    ''' </summary>
    Private _HoleLineStyle As Drawing2D.DashStyle
    ''' <summary>
    ''' Dash style of the line used to draw the Hole
    ''' </summary>
    Public Property HoleLineStyle As Drawing2D.DashStyle
        Get
            Return _HoleLineStyle
        End Get
        Set(value As Drawing2D.DashStyle)
            ' There is no equality check, so assigning the current style still updates the
            ' renderer and raises PropertyChanged. SurveyedHoleLineStyle behaves the same way.
            _HoleLineStyle = value
            If Not _section2d Is Nothing Then CType(_section2d, RingRenderer2D).HoleLineStyle = _HoleLineStyle
            OnPropertyChanged(NameOf(HoleLineStyle))
        End Set
    End Property

    Public Const SHOW_SURVEYED_HOLES_PROPERTY_IDENTIFIER As String = "ShowSurveyedHoles"
    ''' <summary>
    ''' The surveyed hole settings mirror the planned hole ones. Each has its own field, renderer
    ''' property and grid entry in the surveyed holes category.
    ''' </summary>
    Protected _showSurveyedHoles As Boolean
    Public Property ShowSurveyedHoles As Boolean
        Get
            Return _showSurveyedHoles
        End Get
        Set(value As Boolean)
            If (_showSurveyedHoles <> value) Then
                _showSurveyedHoles = value
                ' value and _showSurveyedHoles are equal at this point, so pushing value gives the
                ' renderer the stored flag.
                If Not _section2d Is Nothing Then CType(_section2d, RingRenderer2D).ShowSurveyedHoles = value
                OnPropertyChanged(NameOf(ShowSurveyedHoles))
            End If
        End Set
    End Property

    Public Const SURVEYED_HOLESCALE_PROPERTY_IDENTIFIER As String = "SurveyedHoleScale"
    ''' <summary>
    ''' Starts at 1.0 like the other scales. setup2dRing copies it through the SurveyedHoleScale
    ''' property, which returns this field.
    ''' </summary>
    Protected _surveyedHoleScale As Single
    Public Property SurveyedHoleScale As Single
        Get
            Return _surveyedHoleScale
        End Get
        Set(value As Single)
            If _surveyedHoleScale <> value Then
                ' Only positive values are kept. With a scale of 0.8, setting -1 leaves 0.8,
                ' pushes 0.8 again and still raises PropertyChanged.
                If value > 0 Then _surveyedHoleScale = value
                If Not _section2d Is Nothing Then CType(_section2d, RingRenderer2D).SurveyedHoleScale = _surveyedHoleScale
                OnPropertyChanged(NameOf(SurveyedHoleScale))
            End If
        End Set

    End Property


    Public Const SURVEYED_HOLE_LINE_COLOR_PROPERTY_IDENTIFIER As String = "SurveyedHoleLineColor"
    Private _SurveyedHoleLineColor As Color
    Public Property SurveyedHoleLineColor As Color
        Get
            Return _SurveyedHoleLineColor
        End Get
        Set(value As Color)
            If _SurveyedHoleLineColor <> value Then
                ' Compared with the Color operator, so the same shade made another way counts as a
                ' change, as with HoleLineColor.
                _SurveyedHoleLineColor = value
                If Not _section2d Is Nothing Then CType(_section2d, RingRenderer2D).SurveyedHoleColor = _SurveyedHoleLineColor
                OnPropertyChanged(NameOf(SurveyedHoleLineColor))
            End If
        End Set
    End Property


    Public Const SURVEYED_HOLE_LINE_STYLE_PROPERTY_IDENTIFIER As String = "SurveyedHoleLineStyle"
    Private _SurveyedHoleLineStyle As Drawing2D.DashStyle
    ''' <summary>
    ''' Dash style of the line used to draw the Surveyed Hole line
    ''' </summary>
    Public Property SurveyedHoleLineStyle As Drawing2D.DashStyle
        Get
            Return _SurveyedHoleLineStyle
        End Get
        Set(value As Drawing2D.DashStyle)
            ' Saved as an Int32 in the version 10 values, between SurveyedHoleScale and
            ' SurveyedHoleLineColor.
            _SurveyedHoleLineStyle = value
            If Not _section2d Is Nothing Then CType(_section2d, RingRenderer2D).SurveyedHoleLineStyle = _SurveyedHoleLineStyle
            OnPropertyChanged(NameOf(SurveyedHoleLineStyle))
        End Set
    End Property

    Public Const SHOW_HOLE_COLLAR_PIVOT_LINE_PROPERTY_IDENTIFIER As String = "ShowHoleCollarPivotLines"
    Public Property ShowHoleCollarPivotLines As Boolean
        Get
            ' The pivot settings live in DisplaySettings. Nothing here pushes them to the live
            ' renderer; setup2dRing reads them again on the next build.
            Return DisplaySettings.PivotPointsDisplaySettings.ShowHoleCollarPivotLines
        End Get
        Set(value As Boolean)
            ' The value goes into DisplaySettings, which writeToStream serialises as JSON, and the
            ' version 8 values also write it separately. Each save therefore holds it twice;
            ' ReadFromStream drops the separate copy and loads DisplaySettings from the JSON.
            DisplaySettings.PivotPointsDisplaySettings.ShowHoleCollarPivotLines = value
            OnPropertyChanged(NameOf(ShowHoleCollarPivotLines))
        End Set
    End Property

    Public Const HOLE_COLLAR_PIVOT_LINE_COLOR_PROPERTY_IDENTIFIER As String = "HoleCollarPivotLineColor"
    Public Property HoleCollarPivotLineColor As Color
        Get
            ' The first read of DisplaySettings creates it with its default grid, so this getter
            ' also works on a brand-new item. The color lives in the shared
            ' HoleCollarPivotLineStyle object.
            Return DisplaySettings.PivotPointsDisplaySettings.HoleCollarPivotLineStyle.Color
        End Get
        Set(value As Color)
            DisplaySettings.PivotPointsDisplaySettings.HoleCollarPivotLineStyle.Color = value
            OnPropertyChanged(NameOf(HoleCollarPivotLineColor))
        End Set
    End Property

    Public Const HOLE_COLLAR_PIVOT_LINE_STYLE_PROPERTY_IDENTIFIER As String = "HoleCollarPivotLineStyle"
    Public Property HoleCollarPivotLineStyle As Drawing2D.DashStyle
        Get
            Return DisplaySettings.PivotPointsDisplaySettings.HoleCollarPivotLineStyle.DashStyle
        End Get
        Set(value As Drawing2D.DashStyle)
            ' The shared style object is changed in place. setup2dRing gives the renderer that
            ' style's Thickness as HoleCollarPivotLineScale, alongside this DashStyle.
            DisplaySettings.PivotPointsDisplaySettings.HoleCollarPivotLineStyle.DashStyle = value
            OnPropertyChanged(NameOf(HoleCollarPivotLineStyle))
        End Set
    End Property


    Public Const PI_SHOWHOLEANGLES As String = "ShowHoleAngles"
    ''' <summary>
    ''' Fields such as this one are Protected, so subclasses can change them without going through
    ''' the setter's renderer push and change event.
    ''' </summary>
    Protected _showHoleAngles As Boolean
    Public Property ShowHoleAngles As Boolean
        Get
            Return _showHoleAngles
        End Get
        Set(value As Boolean)
            If (_showHoleAngles <> value) Then
                _showHoleAngles = value
                If (Not _section2d Is Nothing) Then CType(_section2d, RingRenderer2D).ShowHoleAngles = _showHoleAngles
                OnPropertyChanged(NameOf(ShowHoleAngles))
            End If
        End Set
    End Property

    Public Const PI_HOLEANGLEROUNDINGPRECISION As String = "HoleAngleRoundingPrecision"
    ''' <summary>
    ''' Starts at 0 in a new item. Example: at 2, setting 2 exits at once with no event, while
    ''' setting -1 keeps 2, pushes 2 to the renderer and raises the event.
    ''' </summary>
    Protected _holeAngleRoundingPrecision As Integer
    Public Property HoleAngleRoundingPrecision As Integer
        Get
            Return _holeAngleRoundingPrecision
        End Get
        Set(value As Integer)
            ' An equal value exits early with no event. A negative value is ignored, but it
            ' still refreshes the renderer and raises PropertyChanged.
            If (_holeAngleRoundingPrecision = value) Then Exit Property
            ' Zero passes this test; only values below zero are refused.
            If (value >= 0) Then
                _holeAngleRoundingPrecision = value
            End If
            If (Not _section2d Is Nothing) Then CType(_section2d, RingRenderer2D).HoleAngleRoundingPrecision = _holeAngleRoundingPrecision
            OnPropertyChanged(NameOf(HoleAngleRoundingPrecision))
        End Set
    End Property

    Public Const PI_SHOWHOLELENGTHS As String = "ShowHoleLengths"
    Protected _showHoleLengths As Boolean
    Public Property ShowHoleLengths As Boolean
        Get
            Return _showHoleLengths
        End Get
        Set(value As Boolean)
            If (_showHoleLengths <> value) Then

                _showHoleLengths = value

                If (Not _section2d Is Nothing) Then CType(_section2d, RingRenderer2D).ShowHoleLengths = _showHoleLengths
                OnPropertyChanged(NameOf(ShowHoleLengths))
            End If
        End Set
    End Property

    Public Const PI_HOLELENGTHROUNDINGPRECISION As String = "HoleLengthRoundingPrecision"
    Protected _holeLengthRoundingPrecision As Integer
    Public Property HoleLengthRoundingPrecision As Integer
        Get
            Return _holeLengthRoundingPrecision
        End Get
        Set(value As Integer)
            ' The HoleAngleRoundingPrecision setter exits early, while this one wraps the work in
            ' an If. Equal, negative and valid values lead to the same outcome in both.
            If _holeLengthRoundingPrecision <> value Then
                ' A negative value is ignored, but the renderer is still refreshed and
                ' PropertyChanged is still raised.
                If (value >= 0) Then
                    _holeLengthRoundingPrecision = value
                End If

                If (Not _section2d Is Nothing) Then CType(_section2d, RingRenderer2D).HoleLengthRoundingPrecision = _holeLengthRoundingPrecision
                OnPropertyChanged(NameOf(HoleLengthRoundingPrecision))
            End If
        End Set
    End Property


    Public Const PI_UNITS As String = "Units"
    ''' <summary>
    ''' Only the renderer's Units reads this value. ScaleUnits and PivotDimensionUnits use the same
    ''' UnitType but are held and saved separately, so the three can differ.
    ''' </summary>
    Private _Units As UnitType
    Public Property Units As UnitType
        Get
            Return _Units
        End Get
        Set(value As UnitType)
            If _Units <> value Then
                _Units = value
                If Not _section2d Is Nothing Then CType(_section2d, RingRenderer2D).Units = _Units
                OnPropertyChanged(NameOf(Units))
            End If
        End Set
    End Property

    Public Const PI_HOLELENGTHANDANGLEFONT As String = "HoleLengthAndAngleFont"
    ''' <summary>
    ''' The default constructor creates one 10-point font and assigns that same instance to
    ''' PivotDimensionFont and TimingFont as well. ReadFromStream reads each of the three from the
    ''' stream on its own.
    ''' </summary>
    Private _HoleLengthAndAngleFont As System.Drawing.Font
    Public Property HoleLengthAndAngleFont As System.Drawing.Font
        Get
            Return _HoleLengthAndAngleFont
        End Get
        Set(value As System.Drawing.Font)
            ' Fonts are compared by reference here, so a new Font with the same face and size
            ' counts as a change. TimingFont compares with Equals instead.
            If _HoleLengthAndAngleFont IsNot value Then
                _HoleLengthAndAngleFont = value
                If Not _section2d Is Nothing Then CType(_section2d, RingRenderer2D).HoleLengthAndAngleFont = _HoleLengthAndAngleFont
                OnPropertyChanged(NameOf(HoleLengthAndAngleFont))
            End If
        End Set
    End Property

    Public Const PI_HOLELENGTHANDANGLETEXTALIGNMENT As String = "HoleLengthAndAngleTextAlignment"
    ''' <summary>
    ''' Saved as an Int32, so the enum's numeric values are what the stream stores.
    ''' </summary>
    Private _HoleLengthAndAngleTextAlignment As GDIHelper.TextAlignmentOptions
    Public Property HoleLengthAndAngleTextAlignment As GDIHelper.TextAlignmentOptions
        Get
            Return _HoleLengthAndAngleTextAlignment
        End Get
        Set(value As GDIHelper.TextAlignmentOptions)
            If _HoleLengthAndAngleTextAlignment <> value Then
                _HoleLengthAndAngleTextAlignment = value
                If Not _section2d Is Nothing Then CType(_section2d, RingRenderer2D).HoleLengthAndAngleTextAlignment = _HoleLengthAndAngleTextAlignment
                OnPropertyChanged(NameOf(HoleLengthAndAngleTextAlignment))
            End If
        End Set
    End Property

    Public Const PI_HOLELENGTHANDANGLETEXTOFFSET As String = "HoleLengthAndAngleTextOffset"
    ''' <summary>
    ''' There is no range check. Any Single, including zero or a negative value, is stored, passed
    ''' to the renderer and saved.
    ''' </summary>
    Private _HoleLengthAndAngleTextOffset As Single
    Public Property HoleLengthAndAngleTextOffset As Single
        Get
            Return _HoleLengthAndAngleTextOffset
        End Get
        Set(value As Single)
            If _HoleLengthAndAngleTextOffset <> value Then

                _HoleLengthAndAngleTextOffset = value
                If (Not _section2d Is Nothing) Then CType(_section2d, RingRenderer2D).HoleLengthAndAngleTextOffset = _HoleLengthAndAngleTextOffset
                OnPropertyChanged(NameOf(HoleLengthAndAngleTextOffset))
            End If
        End Set
    End Property


    Public Const CHARGESCALE_PROPERTY_IDENTIFIER As String = "ChargeScale"
    ''' <summary>
    ''' 1.0 in a new item. It is the first value this class writes after its version number, and the
    ''' first it reads back.
    ''' </summary>
    Protected _ChargeScale As Single
    Public Property ChargeScale As Single
        Get
            Return _ChargeScale
        End Get
        Set(value As Single)
            If (_ChargeScale <> value) Then
                ' Same positive-only rule as HoleScale. Setting 0 on a scale of 1.0 keeps 1.0, yet
                ' the renderer is still pushed 1.0 and the event is still raised.
                If (value > 0) Then _ChargeScale = value
                If (Not _section2d Is Nothing) Then CType(_section2d, RingRenderer2D).ChargeScale = _ChargeScale
                OnPropertyChanged(NameOf(ChargeScale))
            End If
        End Set
    End Property

    Public Const SHOW_CHARGES_PROPERTY_IDENTIFIER As String = "ShowCharges"
    Protected _showCharges As Boolean
    Public Property ShowCharges As Boolean
        Get
            Return _showCharges
        End Get
        Set(value As Boolean)
            If (_showCharges <> value) Then
                _showCharges = value
                If Not _section2d Is Nothing Then CType(_section2d, RingRenderer2D).ShowCharges = _showCharges
                OnPropertyChanged(NameOf(ShowCharges))
            End If
        End Set
    End Property



    Public Const PRIMER_SCALE_PROPERTY_IDENTIFIER As String = "PrimerScale"
    ''' <summary>
    ''' Scale to fit the Primers
    ''' </summary>
    Public Property PrimerScale As Single
        Get
            ' Backed only by DisplaySettings, so it is saved inside the JSON string and has no
            ' positional slot of its own in the stream.
            Return DisplaySettings.PrimingPointDisplaySettings.PrimerScale
        End Get
        Set(value As Single)
            ' This is kept only in DisplaySettings, with no check on the value and no push to
            ' the live renderer.
            DisplaySettings.PrimingPointDisplaySettings.PrimerScale = value
            OnPropertyChanged(NameOf(PrimerScale))
        End Set
    End Property

    Public Const SHOW_PRIMERS_PROPERTY_IDENTIFIER As String = "ShowPrimers"
    Protected _showPrimers As Boolean
    ''' <summary>
    ''' True, if the Primers should be drawn
    ''' </summary>
    Public Property ShowPrimers As Boolean
        Get
            Return _showPrimers
        End Get
        Set(value As Boolean)
            If (_showPrimers <> value) Then
                _showPrimers = value
                If Not _section2d Is Nothing Then CType(_section2d, RingRenderer2D).ShowPrimers = _showPrimers
                OnPropertyChanged(NameOf(ShowPrimers))
            End If
        End Set
    End Property


    Private _timingFont As Font
    Public Const PI_TIMING_FONT As String = "TimingFont"
    Public Property TimingFont As Font
        Get
            Return _timingFont
        End Get
        Set(value As Font)
            ' While no font is set, every assignment counts as a change, including assigning
            ' Nothing.
            If _timingFont Is Nothing OrElse Not _timingFont.Equals(value) Then
                ' Assigning Nothing is accepted and passed to the renderer as Nothing.
                _timingFont = value
                If (Not _section2d Is Nothing) Then CType(_section2d, RingRenderer2D).TimingFont = _timingFont

                OnPropertyChanged(NameOf(TimingFont))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Saved at the end of the version 31 values, just before the DisplaySettings JSON.
    ''' </summary>
    Private _timingFontColor As Color
    Public Const PI_TIMING_FONT_COLOR As String = "TimingFontColor"
    Public Property TimingFontColor As Color
        Get
            Return _timingFontColor
        End Get
        Set(value As Color)
            ' Color.Equals follows the same rule as the <> operator used in the other setters, so
            ' a named color and its ARGB twin differ here too.
            If Not _timingFontColor.Equals(value) Then
                _timingFontColor = value
                If (Not _section2d Is Nothing) Then CType(_section2d, RingRenderer2D).TimingFontColor = _timingFontColor

                OnPropertyChanged(NameOf(TimingFontColor))
            End If

        End Set
    End Property

    ''' <summary>
    ''' A Point holds integers, so the offset is in whole units. It is saved through the writer's
    ''' Point overload and read back with ReadPoint.
    ''' </summary>
    Private _timingOffset As Point
    Public Const PI_TIMING_OFFSET As String = "TimingOffset"
    Public Property TimingOffset As Point
        Get
            Return _timingOffset
        End Get
        Set(value As Point)
            ' Nothing for a Point is Point.Empty. While the offset is (0, 0), every assignment
            ' counts as a change, even another (0, 0).
            If _timingOffset = Nothing OrElse Not _timingOffset.Equals(value) Then
                _timingOffset = value
                If (Not _section2d Is Nothing) Then CType(_section2d, RingRenderer2D).TimingOffset = _timingOffset

                OnPropertyChanged(NameOf(TimingOffset))
            End If
        End Set
    End Property


    ''' <summary>
    ''' The enum is saved as an Int32 in the version 28 values, before DistanceAlongBorehole.
    ''' </summary>
    Private _timingPosition As TablePositionOptions.TimingPositioning
    Public Const PI_TIMING_POSITION As String = "TimingPosition"
    Public Property TimingPosition As TablePositionOptions.TimingPositioning
        Get
            Return _timingPosition
        End Get
        Set(value As TablePositionOptions.TimingPositioning)
            If value <> _timingPosition Then
                _timingPosition = value
                If Not _section2d Is Nothing Then CType(_section2d, RingRenderer2D).TimingPosition = _timingPosition
                OnPropertyChanged(NameOf(TimingPosition))
            End If
        End Set
    End Property

    ''' <summary>
    ''' An exact Single comparison with no range check, so negative distances reach the renderer as
    ''' given.
    ''' </summary>
    Private _DistanceAlongBorehole As Single
    Public Const PI_DISTANCE_ALONG_BOREHOLE As String = "DistanceAlongBorehole"
    Public Property DistanceAlongBorehole As Single
        Get
            Return _DistanceAlongBorehole
        End Get
        Set(value As Single)
            If _DistanceAlongBorehole <> value Then
                _DistanceAlongBorehole = value
                If Not _section2d Is Nothing Then CType(_section2d, RingRenderer2D).DistanceAlongBorehole = _DistanceAlongBorehole
                OnPropertyChanged(NameOf(DistanceAlongBorehole))
            End If
        End Set
    End Property


    ''' <summary>
    ''' Saved as an Int32 right after DistanceAlongBorehole.
    ''' </summary>
    Private _ShowDelayType As TableSortOptions.RingDelayTypeFilter
    Public Const PI_SHOW_DELAY_TYPE As String = "ShowDelayType"

    ''' <summary>
    ''' Gets or sets the filters of what type of Ring Delay to draw
    ''' </summary>
    Public Property ShowDelayType As TableSortOptions.RingDelayTypeFilter
        Get
            Return _ShowDelayType
        End Get
        Set(value As TableSortOptions.RingDelayTypeFilter)
            If value <> _ShowDelayType Then
                _ShowDelayType = value
                If Not _section2d Is Nothing Then CType(_section2d, RingRenderer2D).ShowDelayType = _ShowDelayType
                OnPropertyChanged(NameOf(ShowDelayType))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not saved, and neither constructor sets it, so it stays Nothing until assigned. setup2dRing
    ''' does not copy it; the renderer receives it from this setter and from the change handler
    ''' below.
    ''' </summary>
    Private WithEvents _DelayRoundingProvider As UUBase.Common.Math.RoundingWithTrailingZeros
    Public Const PI_DELAY_ROUNDING_PROVIDER As String = "DelayRoundingProvider"
    <Browsable(False)>
    Public Property DelayRoundingProvider As UUBase.Common.Math.RoundingWithTrailingZeros
        Get
            Return _DelayRoundingProvider
        End Get
        Set(value As UUBase.Common.Math.RoundingWithTrailingZeros)
            ' A reference comparison. Assigning the provider already held does nothing, even after
            ' its settings changed, because those changes arrive through the handler instead.
            If (_DelayRoundingProvider IsNot value) Then
                ' The handler is attached by hand rather than through Handles, so the old
                ' provider is detached first. Otherwise the old provider would keep driving
                ' this item after being replaced.
                If _DelayRoundingProvider IsNot Nothing Then RemoveHandler CType(_DelayRoundingProvider, UUBase.Common.Math.Rounding).PropertyChanged, AddressOf _DelayRoundingProvider_PropertyChanged

                _DelayRoundingProvider = value

                If _section2d IsNot Nothing Then
                    CType(_section2d, RingRenderer2D).DelayRoundingProvider = _DelayRoundingProvider
                End If

                ' The event is reached through the base Rounding type, which is where the
                ' PropertyChanged event is taken from.
                If _DelayRoundingProvider IsNot Nothing Then AddHandler CType(_DelayRoundingProvider, UUBase.Common.Math.Rounding).PropertyChanged, AddressOf _DelayRoundingProvider_PropertyChanged

                OnPropertyChanged(NameOf(DelayRoundingProvider))

            End If

        End Set
    End Property
    ''' <summary>
    ''' Runs for every property change of the held provider, whatever the property's name. It always
    ''' raises DelayRoundingProvider afterwards, with or without a renderer.
    ''' </summary>
    Private Sub _DelayRoundingProvider_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        If _section2d IsNot Nothing Then
            ' The renderer gets a new RoundingWithTrailingZeros built from the provider's
            ' three settings, not the instance this item holds. The setter, by contrast, hands
            ' over the instance itself.
            CType(_section2d, RingRenderer2D).DelayRoundingProvider = New UUBase.Common.Math.RoundingWithTrailingZeros(_DelayRoundingProvider.RoundingOption, _DelayRoundingProvider.RoundTo, _DelayRoundingProvider.ShowTrailingZeros)
        End If
        OnPropertyChanged(NameOf(DelayRoundingProvider))
    End Sub


    Public Const SCALE_UNITS_PROPERTY_IDENTIFIER As String = "ScaleUnits"
    ''' <summary>
    ''' Read only by setupScale. Until set or loaded it holds the enum's zero value.
    ''' </summary>
    Private _ScaleUnits As UnitType
    ''' <summary>
    ''' Units of the scale
    ''' </summary>
    Public Property ScaleUnits As UnitType
        Get
            Return _ScaleUnits
        End Get
        Set(value As UnitType)
            If _ScaleUnits <> value Then
                _ScaleUnits = value
                ' setupScale updates the current renderer's multiplier in place instead of
                ' rebuilding. Before the first build it returns at once.
                setupScale()

                OnPropertyChanged(NameOf(ScaleUnits))
            End If
        End Set
    End Property

    Public Const SHOW_SCALE_PROPERTY_IDENTIFIER As String = "ShowScale"
    ''' <summary>
    ''' The stream writes and reads this field, but the ShowScale property reports from
    ''' DisplaySettings, so the field does not decide what the getter returns.
    ''' </summary>
    Private _ShowScale As Boolean
    ''' <summary>
    ''' True, if you want to include an Elevation scale
    ''' </summary>
    Public Property ShowScale As Boolean
        Get
            ' This value is derived, not stored. The scale is on exactly when the grid overlay
            ' is the elevation grid.
            Return DisplaySettings.GridOverlayToDisplay = SettingsEnumerations.GridType.Elevation
        End Get
        Set(value As Boolean)
            ' This exits early when the overlay already matches, so no event is raised.
            ' Turning on replaces any other grid type with Elevation. Turning off sets None,
            ' whatever type was shown.
            If value AndAlso DisplaySettings.GridOverlayToDisplay = SettingsEnumerations.GridType.Elevation Then Exit Property
            If Not value AndAlso DisplaySettings.GridOverlayToDisplay = SettingsEnumerations.GridType.None Then Exit Property

            If (value) Then
                DisplaySettings.GridOverlayToDisplay = SettingsEnumerations.GridType.Elevation
            Else
                DisplaySettings.GridOverlayToDisplay = SettingsEnumerations.GridType.None
            End If

            ' Every change also switches grid lines off.
            DisplaySettings.GridSettings.ShowGridLines = False

            ' setupScale refreshes ShowScale on the current renderer. Before the first build it
            ' returns, and the next build applies the overlay.
            setupScale()
            OnPropertyChanged(NameOf(ShowScale))
        End Set
    End Property

    Public Const PI_OUT_OF_PLANE_SLOT_HOLES_STYLE As String = "OutOfPlaneSlotHoleStyle"
    ''' <summary>
    ''' Pushed to the renderer's slotHoleOutOfPlaneStyle and saved as an Int32 right after
    ''' ShowSlotBG.
    ''' </summary>
    Private _outOfPlaneSlotHolesStyle As Drawing2D.DashStyle
    Public Property OutOfPlaneSlotHoleStyle As Drawing2D.DashStyle
        Get
            Return _outOfPlaneSlotHolesStyle
        End Get
        Set(value As Drawing2D.DashStyle)
            If _outOfPlaneSlotHolesStyle <> value Then
                _outOfPlaneSlotHolesStyle = value
                If Not _section2d Is Nothing Then CType(_section2d, RingRenderer2D).slotHoleOutOfPlaneStyle = _outOfPlaneSlotHolesStyle
                OnPropertyChanged(NameOf(OutOfPlaneSlotHoleStyle))
            End If
        End Set
    End Property

    Public Const PI_SHOW_SLOT_BACKGROUND As String = "ShowSlotBG"
    ''' <summary>
    ''' Saved just after the hole overlay block. setup2dRing copies it to the renderer as
    ''' ShowSlotBackground.
    ''' </summary>
    Private _ShowSlotBG As Boolean
    Public Property ShowSlotBG As Boolean
        Get
            Return _ShowSlotBG
        End Get
        Set(value As Boolean)
            If _ShowSlotBG <> value Then
                _ShowSlotBG = value
                If Not _section2d Is Nothing Then CType(_section2d, RingRenderer2D).ShowSlotBackground = _ShowSlotBG

                OnPropertyChanged(NameOf(ShowSlotBG))
            End If
        End Set
    End Property

    Public Const FLIP_VIEW_PROPERTY_IDENTIFIER As String = "FlipView"
    ''' <summary>
    ''' Saved twice and read twice. The later read is the value a loaded item keeps.
    ''' </summary>
    Private _FlipView As Boolean
    Public Property FlipView As Boolean
        Get
            Return _FlipView
        End Get
        Set(value As Boolean)
            If _FlipView <> value Then
                _FlipView = value
                ' The projection plane depends on FlipView, so the renderer is rebuilt rather
                ' than updated.
                setup2dRing()
                OnPropertyChanged(NameOf(FlipView))
            End If
        End Set
    End Property


    Public Const SHOW_PIVOT_POINTS_PROPERTY_IDENTIFIER As String = "ShowPivotPoints"
    Public Property ShowPivotPoints As Boolean
        Get
            ' Both the getter and the setter go to DisplaySettings, and setup2dRing reads this
            ' property on each build. Nothing pushes it to the live renderer, so a change shows
            ' only after the next rebuild.
            Return DisplaySettings.PivotPointsDisplaySettings.ShowPivotPoints
        End Get
        Set(value As Boolean)
            DisplaySettings.PivotPointsDisplaySettings.ShowPivotPoints = value
            OnPropertyChanged(NameOf(ShowPivotPoints))
        End Set
    End Property


    'adds user control of pivot point dimensions
    Public Const SHOW_PIVOT_POINT_DIMENSIONS_PROPERTY_IDENTIFIER As String = "ShowPivotPointDimensions"
    ''' <summary>
    ''' Saved in the version 18 values and copied to the renderer as ShowPivotDimensions.
    ''' </summary>
    Private _showPivotPointDimensions As Boolean
    Public Property ShowPivotPointDimensions As Boolean
        Get

            Return _showPivotPointDimensions
        End Get
        Set(value As Boolean)
            If _showPivotPointDimensions <> value Then
                _showPivotPointDimensions = value
                ' This and the settings that follow take effect only by rebuilding the
                ' renderer in setup2dRing.
                setup2dRing()
                OnPropertyChanged(NameOf(ShowPivotPointDimensions))
            End If
        End Set
    End Property

    Public Const PI_PIVOT_POINT_DIMENSION_TEXT_OFFSET As String = "PivotPointDimensionTextOffset"
    ''' <summary>
    ''' There is no range check. setup2dRing hands the value over as PivotDimensionTextOffset.
    ''' </summary>
    Private _PivotPointDimensionTextOffset As Single
    Public Property PivotPointDimensionTextOffset As Single
        Get
            Return _PivotPointDimensionTextOffset
        End Get
        Set(value As Single)
            If _PivotPointDimensionTextOffset <> value Then
                _PivotPointDimensionTextOffset = value
                setup2dRing()

                OnPropertyChanged(NameOf(PivotPointDimensionTextOffset))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each accepted change rebuilds the whole renderer. When a scenario is set, that includes the
    ''' FindAdjacentRings search.
    ''' </summary>
    Private _PivotEndCapSize As Single
    Public Const PI_PIVOT_END_CAP_SIZE As String = "PivotEndCapSize"
    Public Property PivotEndCapSize As Single
        Get
            Return _PivotEndCapSize
        End Get
        Set(value As Single)
            If _PivotEndCapSize <> value Then
                _PivotEndCapSize = value
                setup2dRing()
                OnPropertyChanged(NameOf(PivotEndCapSize))
            End If
        End Set
    End Property


    ''' <summary>
    ''' Compared with the Color operator, so a different way of making the same color also triggers
    ''' a rebuild.
    ''' </summary>
    Private _PivotDimensionColor As Color
    Public Const PI_PIVOT_DIMENSION_COLOR As String = "PivotDimensionColor"
    Public Property PivotDimensionColor As Color
        Get
            Return _PivotDimensionColor
        End Get
        Set(value As Color)
            If _PivotDimensionColor <> value Then
                _PivotDimensionColor = value
                setup2dRing()
                OnPropertyChanged(NameOf(PivotDimensionColor))

            End If
        End Set
    End Property


    Private _PivotDimensionFont As Font
    Public Const PI_PIVOT_DIMENSION_FONT As String = "PivotDimensionFont"
    Public Property PivotDimensionFont As Font
        Get
            Return _PivotDimensionFont
        End Get
        Set(value As Font)
            ' A reference comparison. A new Font with the same face and size still rebuilds, while
            ' assigning the instance already held does not.
            If _PivotDimensionFont IsNot value Then
                _PivotDimensionFont = value
                setup2dRing()

                OnPropertyChanged(NameOf(PivotDimensionFont))

            End If

        End Set
    End Property

    ''' <summary>
    ''' Kept apart from Units and ScaleUnits. setup2dRing copies it as PivotDimensionUnits.
    ''' </summary>
    Private _PivotDimensionUnits As UnitType
    Public Const PI_PIVOT_DIMENSION_UNITS As String = "PivotDimensionUnits"

    Public Property PivotDimensionUnits As UnitType
        Get
            Return _PivotDimensionUnits
        End Get
        Set(value As UnitType)
            If value <> _PivotDimensionUnits Then
                _PivotDimensionUnits = value
                setup2dRing()

                OnPropertyChanged(NameOf(PivotDimensionUnits))
            End If
        End Set
    End Property

    Private _DimensionConditionalVisibility As DimensionConditionalVibility
    Public Const PI_DIMENSION_CONDITIONAL_VISIBILITY As String = "DimensionConditionalVisibility"
    Public ReadOnly Property DimensionConditionalVisibility As DimensionConditionalVibility
        Get
            ' This is created on first read, with its change handler attached once. Building
            ' the property list reads it, so from then on it always exists.
            If _DimensionConditionalVisibility Is Nothing Then
                ' Created with its own defaults. ReadFromStream then overwrites both minimum
                ' lengths from the stream.
                _DimensionConditionalVisibility = New DimensionConditionalVibility()
                ' The handler takes no parameters. Visual Basic's relaxed delegate conversion
                ' still lets it subscribe to PropertyChanged.
                AddHandler _DimensionConditionalVisibility.PropertyChanged, AddressOf _DimensionConditionalVisibility_changed
            End If
            Return _DimensionConditionalVisibility
        End Get
    End Property

    Public Const SHOW_REFERENCE_POINT_PROPERTY_IDENTIFIER As String = "ShowReferencePoint"
    Private _ShowReferencePoint As Boolean
    Public Property ShowReferencePoint As Boolean
        Get
            Return _ShowReferencePoint
        End Get
        Set(value As Boolean)
            If _ShowReferencePoint <> value Then
                _ShowReferencePoint = value
                ' CType of Nothing gives Nothing, so the check after the cast covers a
                ' renderer that has not been built yet.
                Dim sec As RingRenderer2D = CType(_section2d, RingRenderer2D)
                If sec IsNot Nothing Then sec.ShowReferencePoint = _ShowReferencePoint
                _section2d = sec
                OnPropertyChanged(NameOf(ShowReferencePoint))
            End If
        End Set
    End Property

    Public Const REFERENCE_LINE_LENGTH_ABOVE_PROPERTY_IDENTIFIER As String = "ReferenceLineLengthAbove"
    ''' <summary>
    ''' There is no range check. The value reaches the renderer only through the rebuild that the
    ''' setter starts.
    ''' </summary>
    Private _ReferenceLineLengthAbove As Single
    Public Property ReferenceLineLengthAbove As Single
        Get
            Return _ReferenceLineLengthAbove
        End Get
        Set(value As Single)
            If _ReferenceLineLengthAbove <> value Then
                _ReferenceLineLengthAbove = value
                setup2dRing()
                OnPropertyChanged(NameOf(ReferenceLineLengthAbove))
            End If
        End Set
    End Property

    Public Const REFERENCE_LINE_LENGTH_BELOW_PROPERTY_IDENTIFIER As String = "ReferenceLineLengthBelow"
    Private _ReferenceLineLengthBelow As Single
    Public Property ReferenceLineLengthBelow As Single
        Get
            Return _ReferenceLineLengthBelow
        End Get
        Set(value As Single)
            If _ReferenceLineLengthBelow <> value Then
                _ReferenceLineLengthBelow = value


                setup2dRing()

                OnPropertyChanged(NameOf(ReferenceLineLengthBelow))
            End If
        End Set
    End Property

    Private _ShowHorizontalReferenceLine As Boolean
    Public Const PI_SHOWHORIZONTALREFERENCELINE As String = "ShowHorizontalReferenceLine"
    Public Property ShowHorizontalReferenceLine As Boolean
        Get
            Return _ShowHorizontalReferenceLine
        End Get
        Set(value As Boolean)
            If _ShowHorizontalReferenceLine <> value Then
                _ShowHorizontalReferenceLine = value
                setup2dRing()
                OnPropertyChanged(NameOf(ShowHorizontalReferenceLine))
            End If
        End Set
    End Property
    ''' <summary>
    ''' Reports this item as a Ring item to whatever reads Context.
    ''' </summary>
    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.Ring
        End Get
    End Property

    ''' <summary>
    ''' The constant's text is ShowPlanOverlayHoles. It matches the property name, even though the
    ''' field and the renderer property are named differently.
    ''' </summary>
    Private _ShowPlanOverlay As Boolean
    Public Const PI_SHOWPLAN_OVERLAY As String = "ShowPlanOverlayHoles"
    Public Property ShowPlanOverlayHoles As Boolean
        Get
            Return _ShowPlanOverlay
        End Get
        Set(value As Boolean)
            If _ShowPlanOverlay <> value Then
                _ShowPlanOverlay = value
                If Not _section2d Is Nothing Then CType(_section2d, RingRenderer2D).ShowPlanOverlay = _ShowPlanOverlay

                OnPropertyChanged(NameOf(ShowPlanOverlayHoles))
            End If
        End Set
    End Property


    ''' <summary>
    ''' In a new item this is the OverlayLineStyle of a fresh HoleOverlaySettings. It is assigned to
    ''' the field directly, so InitializeHandlers attaches its handler.
    ''' </summary>
    Private _planOverlayLineStyle As LineStyle2
    Public Const PI_PLAN_OVERLAY_LINE_STYLE As String = "PlanOverlayLineStyle"
    Public Property PlanOverlayLineStyle As LineStyle2
        Get
            Return _planOverlayLineStyle
        End Get
        Set(value As LineStyle2)
            ' The style object is followed through its PropertyChanged. The old style is
            ' detached before the new one is attached, so edits to a replaced style no longer
            ' reach this item. Edits inside the current style raise this property's change
            ' without rebuilding the renderer. While no style is set, assigning Nothing still
            ' rebuilds.
            If _planOverlayLineStyle Is Nothing OrElse Not _planOverlayLineStyle.Equals(value) Then
                If _planOverlayLineStyle IsNot Nothing Then RemoveHandler _planOverlayLineStyle.PropertyChanged, AddressOf _planOverlayLineStyle_changed
                _planOverlayLineStyle = value
                ' The field already holds the new style when setup2dRing runs, so the rebuilt
                ' renderer uses it. The handler is attached only after the rebuild.
                setup2dRing()
                If Not _planOverlayLineStyle Is Nothing Then AddHandler _planOverlayLineStyle.PropertyChanged, AddressOf _planOverlayLineStyle_changed
                OnPropertyChanged(PI_PLAN_OVERLAY_LINE_STYLE)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Only the property event is raised here; there is no rebuild.
    ''' </summary>
    Private Sub _planOverlayLineStyle_changed(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        OnPropertyChanged(PI_PLAN_OVERLAY_LINE_STYLE)
    End Sub

    ''' <summary>
    ''' setup2dRing passes this value as ShowLightTableHoles. It is saved inside the
    ''' LightTableSettings block, not as a value of its own.
    ''' </summary>
    Private _showLightTable As Boolean
    Public Const PI_SHOWLIGHTTABLE As String = "ShowLightTable"
    Public Property ShowLightTable As Boolean
        Get
            Return _showLightTable
        End Get
        Set(value As Boolean)
            If _showLightTable <> value Then
                _showLightTable = value
                setup2dRing()

                OnPropertyChanged(PI_SHOWLIGHTTABLE)

            End If
        End Set
    End Property


    ''' <summary>
    ''' An Integer with no range check. Whatever is assigned goes to the renderer on the rebuild.
    ''' </summary>
    Private _LightTableRingsAhead As Integer
    Public Const PI_LIGHTTABLERINGSAHEAD As String = "LightTableRingsAhead"

    Public Property LightTableRingsAhead As Integer
        Get
            Return _LightTableRingsAhead
        End Get
        Set(value As Integer)
            If _LightTableRingsAhead <> value Then
                _LightTableRingsAhead = value
                setup2dRing()

                OnPropertyChanged(NameOf(LightTableRingsAhead))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Light gray, one unit thick and solid in a new item. This style and the other three
    ''' light-table styles follow the same detach, rebuild and attach order as PlanOverlayLineStyle.
    ''' </summary>
    Private _lightTableRingsAheadLineStyle As LineStyle2
    Public Const PI_LIGHTTABLERINGSAHEADLINESTYLE As String = "LightTableRingsAheadLineStyle"
    Public Property LightTableRingsAheadLineStyle As LineStyle2
        Get
            Return _lightTableRingsAheadLineStyle
        End Get
        Set(value As LineStyle2)
            If _lightTableRingsAheadLineStyle Is Nothing OrElse Not _lightTableRingsAheadLineStyle.Equals(value) Then
                If _lightTableRingsAheadLineStyle IsNot Nothing Then RemoveHandler _lightTableRingsAheadLineStyle.PropertyChanged, AddressOf _lightTableRingsAheadLineStyle_changed
                _lightTableRingsAheadLineStyle = value
                setup2dRing()
                If _lightTableRingsAheadLineStyle IsNot Nothing Then AddHandler _lightTableRingsAheadLineStyle.PropertyChanged, AddressOf _lightTableRingsAheadLineStyle_changed

                OnPropertyChanged(PI_LIGHTTABLERINGSAHEADLINESTYLE)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Each light-table style handler raises only its own property's event and leaves the renderer
    ''' as it is.
    ''' </summary>
    Private Sub _lightTableRingsAheadLineStyle_changed(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        OnPropertyChanged(PI_LIGHTTABLERINGSAHEADLINESTYLE)
    End Sub


    Private _LightTableRingsBehind As Integer
    Public Const PI_LIGHTTABLERINGSBEHIND As String = "LightTableRingsBehind"

    Public Property LightTableRingsBehind As Integer
        Get
            Return _LightTableRingsBehind
        End Get
        Set(value As Integer)
            If _LightTableRingsBehind <> value Then
                _LightTableRingsBehind = value
                setup2dRing()

                OnPropertyChanged(NameOf(LightTableRingsBehind))
            End If
        End Set
    End Property

    Private _lightTableRingsBehindLineStyle As LineStyle2
    Public Const PI_LIGHTTABLERINGSBEHINDLINESTYLE As String = "LightTableRingsBehindLineStyle"
    Public Property LightTableRingsBehindLineStyle As LineStyle2
        Get
            Return _lightTableRingsBehindLineStyle
        End Get
        Set(value As LineStyle2)
            If _lightTableRingsBehindLineStyle Is Nothing OrElse Not _lightTableRingsBehindLineStyle.Equals(value) Then
                If _lightTableRingsBehindLineStyle IsNot Nothing Then RemoveHandler _lightTableRingsBehindLineStyle.PropertyChanged, AddressOf _lightTableRingsBehindLineStyle_changed

                _lightTableRingsBehindLineStyle = value
                setup2dRing()
                If _lightTableRingsBehindLineStyle IsNot Nothing Then AddHandler _lightTableRingsBehindLineStyle.PropertyChanged, AddressOf _lightTableRingsBehindLineStyle_changed

                OnPropertyChanged(PI_LIGHTTABLERINGSBEHINDLINESTYLE)
            End If
        End Set
    End Property
    Private Sub _lightTableRingsBehindLineStyle_changed(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        OnPropertyChanged(PI_LIGHTTABLERINGSBEHINDLINESTYLE)
    End Sub

    ''' <summary>
    ''' The charge counts and styles are held apart from the hole ones. They go to the renderer
    ''' under their own names and are saved in the same LightTableSettings block.
    ''' </summary>
    Private _LightTableRingsAheadCharges As Integer
    Public Const PI_LIGHTTABLERINGSAHEAD_CHARGES As String = "LightTableRingsAheadCharges"
    Public Property LightTableRingsAheadCharges As Integer
        Get
            Return _LightTableRingsAheadCharges
        End Get
        Set(value As Integer)
            If _LightTableRingsAheadCharges <> value Then
                _LightTableRingsAheadCharges = value
                setup2dRing()

                OnPropertyChanged(NameOf(LightTableRingsAheadCharges))
            End If
        End Set
    End Property

    Private _lightTableRingsAheadLineStyle_Charges As LineStyle2
    Public Const PI_LIGHTTABLERINGSAHEADLINESTYLE_CHARGES As String = "LightTableRingsAheadChargesLineStyle"

    Public Property LightTableRingsAheadChargesLineStyle As LineStyle2
        Get
            Return _lightTableRingsAheadLineStyle_Charges
        End Get
        Set(value As LineStyle2)
            If _lightTableRingsAheadLineStyle_Charges Is Nothing OrElse Not _lightTableRingsAheadLineStyle_Charges.Equals(value) Then
                If Not _lightTableRingsAheadLineStyle_Charges Is Nothing Then
                    RemoveHandler _lightTableRingsAheadLineStyle_Charges.PropertyChanged, AddressOf _lightTableRingsAheadLineStyle_Charges_changed
                End If
                _lightTableRingsAheadLineStyle_Charges = value
                setup2dRing()

                If Not _lightTableRingsAheadLineStyle_Charges Is Nothing Then
                    AddHandler _lightTableRingsAheadLineStyle_Charges.PropertyChanged, AddressOf _lightTableRingsAheadLineStyle_Charges_changed
                End If

                OnPropertyChanged(PI_LIGHTTABLERINGSAHEADLINESTYLE_CHARGES)
            End If
        End Set
    End Property
    Private Sub _lightTableRingsAheadLineStyle_Charges_changed(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        OnPropertyChanged(PI_LIGHTTABLERINGSAHEADLINESTYLE_CHARGES)
    End Sub

    Private _LightTableRingsBehind_Charges As Integer
    Public Const PI_LIGHTTABLERINGSBEHIND_CHARGES As String = "LightTableRingsBehindCharges"

    Public Property LightTableRingsBehindCharges As Integer
        Get
            Return _LightTableRingsBehind_Charges
        End Get
        Set(value As Integer)
            If _LightTableRingsBehind_Charges <> value Then
                _LightTableRingsBehind_Charges = value
                setup2dRing()

                OnPropertyChanged(NameOf(LightTableRingsBehindCharges))
            End If

        End Set
    End Property


    Private _lightTableRingsBehindLineStyle_Charges As LineStyle2
    Public Const PI_LIGHTTABLERINGSBEHINDLINESTYLE_CHARGES As String = "LightTableRingsBehindChargesLineStyle"
    Public Property LightTableRingsBehindChargesLineStyle As LineStyle2
        Get
            Return _lightTableRingsBehindLineStyle_Charges
        End Get
        Set(value As LineStyle2)
            If _lightTableRingsBehindLineStyle_Charges Is Nothing OrElse Not _lightTableRingsBehindLineStyle_Charges.Equals(value) Then
                If Not _lightTableRingsBehindLineStyle_Charges Is Nothing Then
                    RemoveHandler _lightTableRingsBehindLineStyle_Charges.PropertyChanged, AddressOf _lightTableRingsBehindLineStyle_Charges_changed
                End If
                _lightTableRingsBehindLineStyle_Charges = value
                setup2dRing()
                If Not _lightTableRingsBehindLineStyle_Charges Is Nothing Then
                    AddHandler _lightTableRingsBehindLineStyle_Charges.PropertyChanged, AddressOf _lightTableRingsBehindLineStyle_Charges_changed
                End If

                OnPropertyChanged(PI_LIGHTTABLERINGSBEHINDLINESTYLE_CHARGES)
            End If
        End Set
    End Property
    Private Sub _lightTableRingsBehindLineStyle_Charges_changed(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        OnPropertyChanged(PI_LIGHTTABLERINGSBEHINDLINESTYLE_CHARGES)
    End Sub

    ''' <summary>
    ''' Nothing until the first build that has a scenario, so a build with no scenario before then
    ''' passes Nothing as the adjacent rings.
    ''' </summary>
    Private _adjacentRings As List(Of RingEntity)
    Private _ShowDrillRigBoundingBox As Boolean
    Public Const PI_SHOW_DRILL_DRIG_BOUNDING_BOX As String = "ShowDrillRigBoundingBox"
    Public Property ShowDrillRigBoundingBox As Boolean
        Get
            Return _ShowDrillRigBoundingBox
        End Get
        Set(value As Boolean)
            If _ShowDrillRigBoundingBox <> value Then
                _ShowDrillRigBoundingBox = value
                If _section2d IsNot Nothing Then CType(_section2d, RingRenderer2D).ShowDrillRigBoundingBox = value
                OnPropertyChanged(NameOf(ShowDrillRigBoundingBox))
            End If
        End Set
    End Property


    ''' <summary>
    ''' Set through the property in both constructors and in ReadFromStream, so the setter attaches
    ''' its handler. InitializeHandlers therefore has no line for this style.
    ''' </summary>
    Private _DrillRigBoundingBoxStyle As LineStyle2
    Public Const PI_DRILL_DRIG_BOUNDING_BOX_STYLE As String = "DrillRigBoundingBoxStyle"
    Public Property DrillRigBoundingBoxStyle As LineStyle2
        Get
            Return _DrillRigBoundingBoxStyle
        End Get
        Set(value As LineStyle2)
            If _DrillRigBoundingBoxStyle Is Nothing OrElse Not _DrillRigBoundingBoxStyle.Equals(value) Then
                ' Assigning Nothing leaves the live renderer with its previous style, because
                ' the push is skipped when the style is Nothing.
                If _DrillRigBoundingBoxStyle IsNot Nothing Then RemoveHandler _DrillRigBoundingBoxStyle.PropertyChanged, AddressOf DrillRigBoundingBoxStyleChangedHandler
                _DrillRigBoundingBoxStyle = value
                If _DrillRigBoundingBoxStyle IsNot Nothing Then AddHandler _DrillRigBoundingBoxStyle.PropertyChanged, AddressOf DrillRigBoundingBoxStyleChangedHandler
                If _section2d IsNot Nothing AndAlso _DrillRigBoundingBoxStyle IsNot Nothing Then
                    CType(_section2d, RingRenderer2D).DrillRigBoundingBoxStyle = value
                End If
                OnPropertyChanged(NameOf(DrillRigBoundingBoxStyle))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Edits inside the current style are reapplied to the live renderer.
    ''' </summary>
    Public Sub DrillRigBoundingBoxStyleChangedHandler(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        ' Public, unlike the other style handlers, but only the DrillRigBoundingBoxStyle setter
        ' subscribes it here.
        If _section2d IsNot Nothing AndAlso _DrillRigBoundingBoxStyle IsNot Nothing Then
            CType(_section2d, RingRenderer2D).DrillRigBoundingBoxStyle = _DrillRigBoundingBoxStyle
        End If
        OnPropertyChanged(NameOf(DrillRigBoundingBoxStyle))
    End Sub

    ''' <summary>
    ''' This is the number written first in writeToStream. The version notes there show which
    ''' values each number added, up to 31.
    ''' </summary>
    Private Const SAVE_VIEW_VERSION As Integer = 31

    ''' <summary>
    ''' Each PropertySettings is keyed by a property name string. The constant must equal the
    ''' property's name for the grid to apply its display name, description and category.
    ''' </summary>
    Protected Overrides Sub buildPropertySettingsList()
        ' The base entries go in first. This class's entries follow in the order they are added
        ' below.
        MyBase.buildPropertySettingsList()

        Dim ps_ShowDrillRigBoundingBox As New PropertySettings(PI_SHOW_DRILL_DRIG_BOUNDING_BOX)
        With ps_ShowDrillRigBoundingBox
            .DisplayName = My.Resources.UI_Strings.str_Show_Drill_Rig_Outline
            .Description = My.Resources.UI_Strings.str_Displays_bounding_box_in_the_stope
            .Category = My.Resources.UI_Strings.str_Drill_Rig
        End With
        _propertySettingsList.Add(ps_ShowDrillRigBoundingBox)

        Dim ps_DrillRigBoundingBoxStyle As New PropertySettings(PI_DRILL_DRIG_BOUNDING_BOX_STYLE)
        With ps_DrillRigBoundingBoxStyle
            .DisplayName = My.Resources.UI_Strings.str_Drill_Rig_Outline_Style
            .Description = My.Resources.UI_Strings.str_Styles_for_the_drill_rig_outline
            .Category = My.Resources.UI_Strings.str_Drill_Rig
        End With
        _propertySettingsList.Add(ps_DrillRigBoundingBoxStyle)

        ' The planned hole entries share one category; the surveyed hole entries use another.
        Dim ps_ShowHoles As New PropertySettings(SHOW_HOLES_PROPERTY_IDENTIFIER)
        With ps_ShowHoles
            .DisplayName = My.Resources.UI_Strings.str_Planned_Holes
            .Description = My.Resources.UI_Strings.str_Display_the_holes_associated_with_the
            .Category = My.Resources.UI_Strings.str_Holes2
        End With
        _propertySettingsList.Add(ps_ShowHoles)

        Dim ps_ShowHoleIds = New PropertySettings(SHOW_HOLE_IDS_PROPERTY_IDENTIFIER) With
            {.DisplayName = My.Resources.UI_Strings.str_Display_Hole_IDs,
             .Description = My.Resources.UI_Strings.str_Display_the_name_associated_with_each,
             .Category = My.Resources.UI_Strings.str_Holes2}
        _propertySettingsList.Add(ps_ShowHoleIds)


        Dim ps_HoleIdsTransparentBackground = New PropertySettings(HOLE_IDS_TRANSPARENT_BACKGROUND_PROPERTY_IDENTIFIER) With
            {.DisplayName = My.Resources.UI_Strings.str_Transparent_Hole_ID_background,
             .Description = My.Resources.UI_Strings.str_Whether_or_not_the_background_of_the,
             .Category = My.Resources.UI_Strings.str_Holes2}
        _propertySettingsList.Add(ps_HoleIdsTransparentBackground)


        Dim ps_HoleScale As New PropertySettings(HOLESCALE_PROPERTY_IDENTIFIER)
        With ps_HoleScale
            .DisplayName = My.Resources.UI_Strings.str_Planned_Holes_Scale
            .Description = My.Resources.UI_Strings.str_Scale_the_hole_diameter_to_larger_or
            .Category = My.Resources.UI_Strings.str_Holes2
        End With
        _propertySettingsList.Add(ps_HoleScale)


        Dim ps_HoleLineColor As New PropertySettings(HOLE_LINE_COLOR_PROPERTY_IDENTIFIER)
        With ps_HoleLineColor
            .DisplayName = My.Resources.UI_Strings.str_Planned_Holes_Color
            .Description = My.Resources.UI_Strings.str_The_color_used_to_draw_the_hole
            .Category = My.Resources.UI_Strings.str_Holes2
        End With
        _propertySettingsList.Add(ps_HoleLineColor)

        Dim ps_HoleLineStyle As New PropertySettings(HOLE_LINE_STYLE_PROPERTY_IDENTIFIER)
        With ps_HoleLineStyle
            .DisplayName = My.Resources.UI_Strings.str_Planned_Holes_Dash
            .Description = My.Resources.UI_Strings.str_The_style_to_draw_the_line
            .Category = My.Resources.UI_Strings.str_Holes2
        End With
        _propertySettingsList.Add(ps_HoleLineStyle)


        Dim ps_ShowSurveyedHoles As New PropertySettings(SHOW_SURVEYED_HOLES_PROPERTY_IDENTIFIER)
        With ps_ShowSurveyedHoles
            .DisplayName = My.Resources.UI_Strings.str_Surveyed_Holes
            .Description = My.Resources.UI_Strings.str_Specify_whether_or_not_the_surveyed
            .Category = My.Resources.UI_Strings.str_Holes_Surveyed
        End With
        _propertySettingsList.Add(ps_ShowSurveyedHoles)

        Dim ps_SurveyedHoleScale As New PropertySettings(SURVEYED_HOLESCALE_PROPERTY_IDENTIFIER)
        With ps_SurveyedHoleScale
            .DisplayName = My.Resources.UI_Strings.str_Surveyed_Holes_Scale
            .Description = My.Resources.UI_Strings.str_Scale_the_surveyed_hole_diameter_to1
            .Category = My.Resources.UI_Strings.str_Holes_Surveyed
        End With
        _propertySettingsList.Add(ps_SurveyedHoleScale)

        Dim ps_SurveyedHoleLineColor As New PropertySettings(SURVEYED_HOLE_LINE_COLOR_PROPERTY_IDENTIFIER)
        With ps_SurveyedHoleLineColor
            .DisplayName = My.Resources.UI_Strings.str_Surveyed_Holes_Color
            .Description = My.Resources.UI_Strings.str_The_color_used_to_draw_the_surveyed
            .Category = My.Resources.UI_Strings.str_Holes_Surveyed
        End With
        _propertySettingsList.Add(ps_SurveyedHoleLineColor)

        Dim ps_SurveyedHoleLineStyle As New PropertySettings(SURVEYED_HOLE_LINE_STYLE_PROPERTY_IDENTIFIER)
        With ps_SurveyedHoleLineStyle
            .DisplayName = My.Resources.UI_Strings.str_Surveyed_Holes_Dash
            .Description = My.Resources.UI_Strings.str_The_style_used_to_draw_the_surveyed
            .Category = My.Resources.UI_Strings.str_Holes_Surveyed
        End With
        _propertySettingsList.Add(ps_SurveyedHoleLineStyle)


        ' The plan overlay entries sit in the surveyed holes category, next to the surveyed hole
        ' settings.
        Dim ps_showPlanOverlay = New PropertySettings(PI_SHOWPLAN_OVERLAY) With
            {.DisplayName = My.Resources.UI_Strings.str_Plan_Overlay,
             .Description = My.Resources.UI_Strings.str_Display_planned_holes_overlaid_on_the,
             .Category = My.Resources.UI_Strings.str_Holes_Surveyed}
        _propertySettingsList.Add(ps_showPlanOverlay)

        Dim ps_PlanOverlayLineStyle = New PropertySettings(PI_PLAN_OVERLAY_LINE_STYLE) With
            {.DisplayName = My.Resources.UI_Strings.str_Plan_Overlay_Style,
             .Description = My.Resources.UI_Strings.str_The_style_to_draw_the_planned_holes,
             .Category = My.Resources.UI_Strings.str_Holes_Surveyed}
        _propertySettingsList.Add(ps_PlanOverlayLineStyle)

        Dim ps_ShowHoleCollarPivotLines As New PropertySettings(SHOW_HOLE_COLLAR_PIVOT_LINE_PROPERTY_IDENTIFIER)
        With ps_ShowHoleCollarPivotLines
            .DisplayName = My.Resources.UI_Strings.str_Show_Hole_Collar_Pivot_Lines
            .Description = My.Resources.UI_Strings.str_Display_lines_from_the_hole_collar_to
            .Category = My.Resources.UI_Strings.str_Pivots
        End With
        _propertySettingsList.Add(ps_ShowHoleCollarPivotLines)

        Dim ps_HoleCollarPivotLineColor As New PropertySettings(HOLE_COLLAR_PIVOT_LINE_COLOR_PROPERTY_IDENTIFIER)
        With ps_HoleCollarPivotLineColor
            .DisplayName = My.Resources.UI_Strings.str_Hole_Collar_Pivot_Line_Color
            .Description = My.Resources.UI_Strings.str_The_color_used_to_draw_the_lines_from
            .Category = My.Resources.UI_Strings.str_Pivots
        End With
        _propertySettingsList.Add(ps_HoleCollarPivotLineColor)

        Dim ps_HoleCollarPivotLineStyle As New PropertySettings(HOLE_COLLAR_PIVOT_LINE_STYLE_PROPERTY_IDENTIFIER)
        With ps_HoleCollarPivotLineStyle
            .DisplayName = My.Resources.UI_Strings.str_Hole_Collar_Pivot_Line_Style
            .Description = My.Resources.UI_Strings.str_The_style_to_draw_the_lines_from_the
            .Category = My.Resources.UI_Strings.str_Pivots
        End With
        _propertySettingsList.Add(ps_HoleCollarPivotLineStyle)


        Dim ps_ChargeScale As New PropertySettings(CHARGESCALE_PROPERTY_IDENTIFIER)
        With ps_ChargeScale
            .DisplayName = My.Resources.UI_Strings.str_Charge_Scale
            .Description = My.Resources.UI_Strings.str_Scale_the_charge_diameter_to_larger_or
            .Category = My.Resources.UI_Strings.str_Charges2
        End With
        _propertySettingsList.Add(ps_ChargeScale)

        Dim ps_showCharges As New PropertySettings(SHOW_CHARGES_PROPERTY_IDENTIFIER)
        With ps_showCharges
            .DisplayName = My.Resources.UI_Strings.str_Show_Charges
            .Description = My.Resources.UI_Strings.str_Display_charges_within_the_ring
            .Category = My.Resources.UI_Strings.str_Charges2
        End With
        _propertySettingsList.Add(ps_showCharges)

        ' PrimerScale gets a grid entry even though it is stored only in DisplaySettings.
        Dim ps_primer_scale = New PropertySettings(PRIMER_SCALE_PROPERTY_IDENTIFIER) With {.DisplayName = My.Resources.UI_Strings.str_Primer_Scale, .Description = My.Resources.UI_Strings.str_Scale_the_primer_diameter_to_larger_or, .Category = My.Resources.UI_Strings.str_Primers1}
        _propertySettingsList.Add(ps_primer_scale)

        Dim ps_showPrimers As New PropertySettings(SHOW_PRIMERS_PROPERTY_IDENTIFIER) With {.DisplayName = My.Resources.UI_Strings.str_Show_Primers, .Description = My.Resources.UI_Strings.str_Display_primers_in_the_ring, .Category = My.Resources.UI_Strings.str_Primers1}
        _propertySettingsList.Add(ps_showPrimers)

        Dim ps_ScaleUnits As New PropertySettings(SCALE_UNITS_PROPERTY_IDENTIFIER)
        With ps_ScaleUnits
            .DisplayName = My.Resources.UI_Strings.str_Scale_Units
            .Description = My.Resources.UI_Strings.str_The_units_that_the_elevation_scale
            .Category = My.Resources.UI_Strings.str_Scale1
        End With
        _propertySettingsList.Add(ps_ScaleUnits)

        ' ShowScale and ScaleUnits share one category. Editing the ShowScale entry changes the
        ' grid overlay type in DisplaySettings.
        Dim ps_ShowScale As New PropertySettings(SHOW_SCALE_PROPERTY_IDENTIFIER)
        With ps_ShowScale
            .DisplayName = My.Resources.UI_Strings.str_Show_Elevation_Scale
            .Description = My.Resources.UI_Strings.str_Display_an_elevation_scale_on_the
            .Category = My.Resources.UI_Strings.str_Scale1
        End With
        _propertySettingsList.Add(ps_ShowScale)


        Dim ps_RingViewFlipView = New PropertySettings(FLIP_VIEW_PROPERTY_IDENTIFIER) With {.DisplayName = My.Resources.UI_Strings.str_Flip_View, .Description = My.Resources.UI_Strings.str_Flip_the_look_direction_of_the_ring_so, .Category = My.Resources.UI_Strings.str_Drawing}
        _propertySettingsList.Add(ps_RingViewFlipView)

        Dim ps_ShowPivotPoints As New PropertySettings(SHOW_PIVOT_POINTS_PROPERTY_IDENTIFIER)
        With ps_ShowPivotPoints
            .DisplayName = My.Resources.UI_Strings.str_Show_Pivot_Points
            .Description = My.Resources.UI_Strings.str_Display_markers_indicating_the_pivot
            .Category = My.Resources.UI_Strings.str_Pivots
        End With
        _propertySettingsList.Add(ps_ShowPivotPoints)

        Dim ps_ShowPivotPointDimensions As New PropertySettings(SHOW_PIVOT_POINT_DIMENSIONS_PROPERTY_IDENTIFIER)
        With ps_ShowPivotPointDimensions
            .DisplayName = My.Resources.UI_Strings.str_Show_Pivot_Point_Dimensions
            .Description = My.Resources.UI_Strings.str_Displays_dimension_object_showing
            .Category = My.Resources.UI_Strings.str_Pivot_Dimensions
        End With
        _propertySettingsList.Add(ps_ShowPivotPointDimensions)

        ' This entry exposes the whole DimensionConditionalVibility object. The next two entries
        ' are keyed by that type's own constants.
        Dim conditionalVisibilityPropertySettings = New PropertySettings(PI_DIMENSION_CONDITIONAL_VISIBILITY) With
        {.DisplayName = My.Resources.UI_Strings.str_Conditional_Visibility,
         .Description = My.Resources.UI_Strings.str_Conditional_Visibility_Description,
         .Category = My.Resources.UI_Strings.str_Pivot_Dimensions}
        _propertySettingsList.Add(conditionalVisibilityPropertySettings)

        ' These two entries have no Category. Their display names include the unit name at
        ' build time, and UpdateLengthAngleProperties rewrites them once the unit is known.
        Dim ps_HideLineLengthByUnit = New PropertySettings(DimensionConditionalVibility.PI_DISPLAY_LINE_MINIMUM_LENGTH) With
        {
        .DisplayName = String.Format(My.Resources.UI_Strings.str_Hide_Lines_Less_Than_Unit, DimensionConditionalVisibility.DisplayUnitName),
        .Description = My.Resources.UI_Strings.str_DisplayMinimumLineLength_Description
        }
        _propertySettingsList.Add(ps_HideLineLengthByUnit)

        Dim ps_HideTextLengthByUnit = New PropertySettings(DimensionConditionalVibility.PI_DISPLAY_TEXT_MINIMUM_LENGTH) With
        {.DisplayName = String.Format(My.Resources.UI_Strings.str_Hide_Texts_Less_Than_Unit, DimensionConditionalVisibility.DisplayUnitName),
            .Description = My.Resources.UI_Strings.str_DisplayMinimumTextLength_Description
             }
        _propertySettingsList.Add(ps_HideTextLengthByUnit)

        Dim ps_PivotPointDimensionLineColor As New PropertySettings(PI_PIVOT_DIMENSION_COLOR)
        With ps_PivotPointDimensionLineColor
            .DisplayName = My.Resources.UI_Strings.str_Pivot_Point_Dimension_Line_Color
            .Description = My.Resources.UI_Strings.str_Updated_the_color_of_the_dimension
            .Category = My.Resources.UI_Strings.str_Pivot_Dimensions
        End With
        _propertySettingsList.Add(ps_PivotPointDimensionLineColor)

        Dim ps_PivotPointDimensionFont As New PropertySettings(PI_PIVOT_DIMENSION_FONT)
        With ps_PivotPointDimensionFont
            .DisplayName = My.Resources.UI_Strings.str_Pivot_Point_Dimension_Line_Font
            .Description = My.Resources.UI_Strings.str_Updated_the_font_of_the_dimension
            .Category = My.Resources.UI_Strings.str_Pivot_Dimensions
        End With
        _propertySettingsList.Add(ps_PivotPointDimensionFont)

        'adds area to change pivot Point endcap
        Dim ps_PivotPointEndcap As New PropertySettings(PI_PIVOT_END_CAP_SIZE)
        With ps_PivotPointEndcap
            .DisplayName = My.Resources.UI_Strings.str_Size_of_the_End_Cap_Arrows_for_the
            .Description = My.Resources.UI_Strings.str_Updated_the_size_of_the_endcap_arrows
            .Category = My.Resources.UI_Strings.str_Pivot_Dimensions

        End With
        _propertySettingsList.Add(ps_PivotPointEndcap)

        'adds area to change pivot Point text offset
        Dim ps_PivotPointTextOffset As New PropertySettings(PI_PIVOT_POINT_DIMENSION_TEXT_OFFSET)
        With ps_PivotPointTextOffset
            .DisplayName = My.Resources.UI_Strings.str_Pivot_Dimension_Text_Offset
            .Description = My.Resources.UI_Strings.str_Offsets_the_text_for_the_pivot
            .Category = My.Resources.UI_Strings.str_Pivot_Dimensions
        End With
        _propertySettingsList.Add(ps_PivotPointTextOffset)

        ' This entry and the Units entry both use str_Units1 as display name; only their
        ' categories tell them apart.
        Dim ps_PivotDimensionUnits As New PropertySettings(PI_PIVOT_DIMENSION_UNITS)
        With ps_PivotDimensionUnits
            .DisplayName = My.Resources.UI_Strings.str_Units1
            .Description = My.Resources.UI_Strings.str_Units_used_to_display_the_pivot
            .Category = My.Resources.UI_Strings.str_Pivot_Dimensions
        End With
        _propertySettingsList.Add(ps_PivotDimensionUnits)

        Dim ps_ShowReferencePoint As New PropertySettings(SHOW_REFERENCE_POINT_PROPERTY_IDENTIFIER)
        With ps_ShowReferencePoint
            .DisplayName = My.Resources.UI_Strings.str_Show_Reference_Point
            .Description = My.Resources.UI_Strings.str_Display_point_on_the_ring_where_the
            .Category = My.Resources.UI_Strings.str_Drawing_Reference_Line
        End With
        _propertySettingsList.Add(ps_ShowReferencePoint)

        ' Placed in the Drawing category with FlipView, separate from the reference line entries.
        Dim ps_IsViewCenteredOnRing As New PropertySettings(PI_IS_VIEW_CENTERED_ON_RING)
        With ps_IsViewCenteredOnRing
            .DisplayName = My.Resources.UI_Strings.str_Center_Image_Around_Ring
            .Description = My.Resources.UI_Strings.str_Centers_the_image_around_the_center
            .Category = My.Resources.UI_Strings.str_Drawing
        End With
        _propertySettingsList.Add(ps_IsViewCenteredOnRing)

        Dim ps_ReferenceLineLengthAbove As New PropertySettings(REFERENCE_LINE_LENGTH_ABOVE_PROPERTY_IDENTIFIER)
        With ps_ReferenceLineLengthAbove
            .DisplayName = My.Resources.UI_Strings.str_Reference_Line_Length_Above_Left
            .Description = My.Resources.UI_Strings.str_The_length_of_the_reference_line_above
            .Category = My.Resources.UI_Strings.str_Drawing_Reference_Line
        End With
        _propertySettingsList.Add(ps_ReferenceLineLengthAbove)

        Dim ps_ReferenceLineLengthBelow As New PropertySettings(REFERENCE_LINE_LENGTH_BELOW_PROPERTY_IDENTIFIER)
        With ps_ReferenceLineLengthBelow
            .DisplayName = My.Resources.UI_Strings.str_Reference_Line_Length_Below_Right
            .Description = My.Resources.UI_Strings.str_The_length_of_the_reference_line_below
            .Category = My.Resources.UI_Strings.str_Drawing_Reference_Line
        End With
        _propertySettingsList.Add(ps_ReferenceLineLengthBelow)

        Dim ps_ShowHorizontalReferenceLine As New PropertySettings(PI_SHOWHORIZONTALREFERENCELINE)
        With ps_ShowHorizontalReferenceLine
            .DisplayName = My.Resources.UI_Strings.str_Show_Horizontal_Reference_Line
            .Description = My.Resources.UI_Strings.str_Display_horizontal_reference_line_in
            .Category = My.Resources.UI_Strings.str_Drawing_Reference_Line
        End With
        _propertySettingsList.Add(ps_ShowHorizontalReferenceLine)

        ' The light table has nine entries: the show flag, then a count and a style for each of
        ' holes ahead, holes behind, charges ahead and charges behind.
        Dim ps_ShowLightTable As New PropertySettings(PI_SHOWLIGHTTABLE)
        With ps_ShowLightTable
            .DisplayName = My.Resources.UI_Strings.str_Show_Light_Table_Lines
            .Description = My.Resources.UI_Strings.str_Display_holes_and_charges_from_other
            .Category = My.Resources.UI_Strings.str_Light_Table
        End With
        _propertySettingsList.Add(ps_ShowLightTable)

        Dim ps_LightTableRingsAhead As New PropertySettings(PI_LIGHTTABLERINGSAHEAD)
        With ps_LightTableRingsAhead
            .DisplayName = My.Resources.UI_Strings.str_Holes_Number_of_Rings_Ahead
            .Description = My.Resources.UI_Strings.str_The_number_of_rings_ahead_of_the
            .Category = My.Resources.UI_Strings.str_Light_Table
        End With
        _propertySettingsList.Add(ps_LightTableRingsAhead)

        Dim ps_LightTableRingsAheadLineStyle As New PropertySettings(PI_LIGHTTABLERINGSAHEADLINESTYLE)
        With ps_LightTableRingsAheadLineStyle
            .DisplayName = My.Resources.UI_Strings.str_Holes_Rings_Ahead_Line_Style
            .Description = My.Resources.UI_Strings.str_The_style_to_draw_the_holes_from_the
            .Category = My.Resources.UI_Strings.str_Light_Table
        End With
        _propertySettingsList.Add(ps_LightTableRingsAheadLineStyle)

        Dim ps_LightTableRingsBehind As New PropertySettings(PI_LIGHTTABLERINGSBEHIND)
        With ps_LightTableRingsBehind
            .DisplayName = My.Resources.UI_Strings.str_Holes_Number_of_Rings_Behind
            .Description = My.Resources.UI_Strings.str_The_number_of_rings_behind_the_current
            .Category = My.Resources.UI_Strings.str_Light_Table
        End With
        _propertySettingsList.Add(ps_LightTableRingsBehind)

        Dim ps_LightTableRingsBehindLineStyle As New PropertySettings(PI_LIGHTTABLERINGSBEHINDLINESTYLE)
        With ps_LightTableRingsBehindLineStyle
            .DisplayName = My.Resources.UI_Strings.str_Holes_Rings_Behind_Line_Style
            .Description = My.Resources.UI_Strings.str_The_style_to_draw_the_holes_from_the1
            .Category = My.Resources.UI_Strings.str_Light_Table
        End With
        _propertySettingsList.Add(ps_LightTableRingsBehindLineStyle)

        Dim ps_LightTableRingsAheadCharges As New PropertySettings(PI_LIGHTTABLERINGSAHEAD_CHARGES)
        With ps_LightTableRingsAheadCharges
            .DisplayName = My.Resources.UI_Strings.str_Charges_Number_of_Rings_Ahead
            .Description = My.Resources.UI_Strings.str_The_number_of_rings_ahead_of_the1
            .Category = My.Resources.UI_Strings.str_Light_Table
        End With
        _propertySettingsList.Add(ps_LightTableRingsAheadCharges)

        Dim ps_LightTableRingsAheadChargesLineStyle As New PropertySettings(PI_LIGHTTABLERINGSAHEADLINESTYLE_CHARGES)
        With ps_LightTableRingsAheadChargesLineStyle
            .DisplayName = My.Resources.UI_Strings.str_Charges_Rings_Ahead_Line_Style
            .Description = My.Resources.UI_Strings.str_The_style_to_draw_the_charges_from_the
            .Category = My.Resources.UI_Strings.str_Light_Table
        End With
        _propertySettingsList.Add(ps_LightTableRingsAheadChargesLineStyle)

        Dim ps_LightTableRingsBehindCharges As New PropertySettings(PI_LIGHTTABLERINGSBEHIND_CHARGES)
        With ps_LightTableRingsBehindCharges
            .DisplayName = My.Resources.UI_Strings.str_Charges_Number_of_Rings_Behind
            .Description = My.Resources.UI_Strings.str_The_number_of_rings_behind_the_current1
            .Category = My.Resources.UI_Strings.str_Light_Table
        End With
        _propertySettingsList.Add(ps_LightTableRingsBehindCharges)

        Dim ps_LightTableRingsBehindChargesLineStyle As New PropertySettings(PI_LIGHTTABLERINGSBEHINDLINESTYLE_CHARGES)
        With ps_LightTableRingsBehindChargesLineStyle
            .DisplayName = My.Resources.UI_Strings.str_Charges_Rings_Behind_Line_Style
            .Description = My.Resources.UI_Strings.str_The_style_to_draw_the_charges_from_the1
            .Category = My.Resources.UI_Strings.str_Light_Table
        End With
        _propertySettingsList.Add(ps_LightTableRingsBehindChargesLineStyle)

        Dim ps_ShowSlotBG As New PropertySettings(PI_SHOW_SLOT_BACKGROUND)
        With ps_ShowSlotBG
            .DisplayName = My.Resources.UI_Strings.str_Show_Slot_Background
            .Description = My.Resources.UI_Strings.str_Set_if_the_slot_background_is
            .Category = My.Resources.UI_Strings.str_Slot
        End With
        _propertySettingsList.Add(ps_ShowSlotBG)

        Dim ps_OutOfPlaneSlotHoleStyle As New PropertySettings(PI_OUT_OF_PLANE_SLOT_HOLES_STYLE)
        With ps_OutOfPlaneSlotHoleStyle
            .DisplayName = My.Resources.UI_Strings.str_Slot_Hole_Out_of_Plane_Line_Style
            .Description = My.Resources.UI_Strings.str_Style_of_the_slot_holes_that_are_out_of
            .Category = My.Resources.UI_Strings.str_Slot
        End With
        _propertySettingsList.Add(ps_OutOfPlaneSlotHoleStyle)

        ' The hole length and angle entries are angles, lengths, their two precisions, text
        ' alignment, text offset, font and Units.
        Dim ps_ShowHoleAngles As New PropertySettings(PI_SHOWHOLEANGLES)
        With ps_ShowHoleAngles
            .DisplayName = My.Resources.UI_Strings.str_Show_Hole_Angles
            .Description = My.Resources.UI_Strings.str_Display_hole_angles_over_the_holes
            .Category = My.Resources.UI_Strings.str_Hole_Length_and_Angle
        End With
        _propertySettingsList.Add(ps_ShowHoleAngles)

        Dim ps_holeAngleRoundingPrecision As New PropertySettings(PI_HOLEANGLEROUNDINGPRECISION)
        With ps_holeAngleRoundingPrecision
            .DisplayName = My.Resources.UI_Strings.str_Hole_Angle_Rounding_Precision
            .Description = My.Resources.UI_Strings.str_The_number_of_decimal_places_to_show2
            .Category = My.Resources.UI_Strings.str_Hole_Length_and_Angle
        End With
        _propertySettingsList.Add(ps_holeAngleRoundingPrecision)

        Dim ps_ShowHoleLengths As New PropertySettings(PI_SHOWHOLELENGTHS)
        With ps_ShowHoleLengths
            .DisplayName = My.Resources.UI_Strings.str_Show_Hole_Lengths
            .Description = My.Resources.UI_Strings.str_Display_hole_lengths_over_the_holes
            .Category = My.Resources.UI_Strings.str_Hole_Length_and_Angle
        End With
        _propertySettingsList.Add(ps_ShowHoleLengths)

        Dim ps_HoleLengthRoundingPrecision As New PropertySettings(PI_HOLELENGTHROUNDINGPRECISION)
        With ps_HoleLengthRoundingPrecision
            .DisplayName = My.Resources.UI_Strings.str_Hole_Length_Rounding_Precision
            .Description = My.Resources.UI_Strings.str_The_number_of_decimal_places_to_show1
            .Category = My.Resources.UI_Strings.str_Hole_Length_and_Angle
        End With
        _propertySettingsList.Add(ps_HoleLengthRoundingPrecision)

        Dim ps_holeLengthAndAngleTextAlignment As New PropertySettings(PI_HOLELENGTHANDANGLETEXTALIGNMENT)
        With ps_holeLengthAndAngleTextAlignment
            .DisplayName = My.Resources.UI_Strings.str_Hole_Length_and_Angle_Text_Alignment
            .Description = My.Resources.UI_Strings.str_How_the_text_is_aligned_relative_to_the
            .Category = My.Resources.UI_Strings.str_Hole_Length_and_Angle
        End With
        _propertySettingsList.Add(ps_holeLengthAndAngleTextAlignment)

        Dim ps_HoleLengthAndAngleTextOffset As New PropertySettings(PI_HOLELENGTHANDANGLETEXTOFFSET)
        With ps_HoleLengthAndAngleTextOffset
            .DisplayName = My.Resources.UI_Strings.str_Hole_Length_and_Angle_Text_Offset
            .Description = My.Resources.UI_Strings.str_The_distance_the_text_is_offset_from1
            .Category = My.Resources.UI_Strings.str_Hole_Length_and_Angle
        End With
        _propertySettingsList.Add(ps_HoleLengthAndAngleTextOffset)

        Dim ps_HoleLengthAndAngleFont As New PropertySettings(PI_HOLELENGTHANDANGLEFONT)
        With ps_HoleLengthAndAngleFont
            .DisplayName = My.Resources.UI_Strings.str_Hole_Length_and_Angle_Font
            .Description = My.Resources.UI_Strings.str_The_font_used_for_the_hole_length_and
            .Category = My.Resources.UI_Strings.str_Hole_Length_and_Angle
        End With
        _propertySettingsList.Add(ps_HoleLengthAndAngleFont)

        Dim ps_Units As New PropertySettings(PI_UNITS)
        With ps_Units
            .DisplayName = My.Resources.UI_Strings.str_Units1
            .Description = My.Resources.UI_Strings.str_The_units_used_to_display_the
            .Category = My.Resources.UI_Strings.str_Hole_Length_and_Angle
        End With
        _propertySettingsList.Add(ps_Units)

        ' The delay timing entries are font, color, offset, delay type, drawing origin and
        ' distance along the hole. DelayRoundingProvider has none.
        Dim ps_TimingFont As New PropertySettings(PI_TIMING_FONT)
        With ps_TimingFont
            .DisplayName = My.Resources.UI_Strings.str_Font
            .Description = My.Resources.UI_Strings.str_Font_used_to_display_the_delay_timings1
            .Category = My.Resources.UI_Strings.str_Delay_Timings
        End With
        _propertySettingsList.Add(ps_TimingFont)

        Dim ps_TimingFontColor As New PropertySettings(PI_TIMING_FONT_COLOR)
        With ps_TimingFontColor
            .DisplayName = My.Resources.UI_Strings.str_Font_Color
            .Description = My.Resources.UI_Strings.str_Color_of_the_font_used_to_display_the
            .Category = My.Resources.UI_Strings.str_Delay_Timings
        End With
        _propertySettingsList.Add(ps_TimingFontColor)

        Dim ps_TimingOffset As New PropertySettings(PI_TIMING_OFFSET)
        With ps_TimingOffset
            .DisplayName = My.Resources.UI_Strings.str_Relative_Offset
            .Description = My.Resources.UI_Strings.str_Offset_used_when_positioning_the
            .Category = My.Resources.UI_Strings.str_Delay_Timings
        End With
        _propertySettingsList.Add(ps_TimingOffset)

        Dim ps_ShowDelayType As New PropertySettings(PI_SHOW_DELAY_TYPE)
        With ps_ShowDelayType
            .DisplayName = My.Resources.UI_Strings.str_Show_Delay
            .Description = My.Resources.UI_Strings.str_Displays_the_delay_timings_or_delay
            .Category = My.Resources.UI_Strings.str_Delay_Timings
        End With
        _propertySettingsList.Add(ps_ShowDelayType)

        Dim ps_TimingPosition As New PropertySettings(PI_TIMING_POSITION)
        With ps_TimingPosition
            .DisplayName = My.Resources.UI_Strings.str_Drawing_Origin
            .Description = My.Resources.UI_Strings.str_Determines_where_on_the_hole_the_delay
            .Category = My.Resources.UI_Strings.str_Delay_Timings
        End With
        _propertySettingsList.Add(ps_TimingPosition)

        Dim ps_DistanceAlongBorehole As New PropertySettings(PI_DISTANCE_ALONG_BOREHOLE)
        With ps_DistanceAlongBorehole
            .DisplayName = My.Resources.UI_Strings.str_Distance_Along_Hole
            .Description = My.Resources.UI_Strings.str_Determines_how_far_along_the_holes
            .Category = My.Resources.UI_Strings.str_Delay_Timings
        End With
        ' This is the last entry. RemoteDrillingModel, DelayRoundingProvider, DisplaySettings and
        ' AssociatedRingset get no entry.
        _propertySettingsList.Add(ps_DistanceAlongBorehole)
    End Sub

    ''' <summary>
    ''' The renderer is rebuilt on every context change so it follows the new ring, and then the
    ''' unit labels are set.
    ''' </summary>
    Protected Overrides Sub ContextChanged()
        ' The base runs first. The rebuild below then works from the ring fields as they stand
        ' after the base has handled the change.
        MyBase.ContextChanged()

        setup2dRing()
        ' Runs after the rebuild. On the first context change that supplies a project, the unit is
        ' set and both grid labels are reformatted with its name.
        UpdateLengthAngleProperties()
    End Sub

    ''' <summary>
    ''' Sets the unit of DimensionConditionalVisibility from the project's Metric flag, then
    ''' rewrites the display names of the two minimum-length entries with the unit's display name.
    ''' </summary>
    Private Sub UpdateLengthAngleProperties()
        ' This runs only until the unit has been set once. Without a project the unit stays
        ' unset, and the labels are reformatted on every context change.
        If Not DimensionConditionalVisibility.HasSetUnit Then
            ' The null-conditional chain yields Nothing when the ring set, its scenario or the
            ' project is missing, and the unit then stays unset.
            If Me._ringSet?.Scenario?.Project IsNot Nothing Then
                DimensionConditionalVisibility.setUnit(_ringSet.Scenario.Project.Metric)
            End If

            ' Entries are found by the keys buildPropertySettingsList used. A missing entry is
            ' skipped.
            Dim lengthProperty = GetPropertySettingsInList(DimensionConditionalVibility.PI_DISPLAY_LINE_MINIMUM_LENGTH)

            If lengthProperty IsNot Nothing Then
                lengthProperty.DisplayName = String.Format(My.Resources.UI_Strings.str_Hide_Lines_Less_Than_Unit, DimensionConditionalVisibility.DisplayUnitName)
            End If

            Dim textLengthProperty = GetPropertySettingsInList(DimensionConditionalVibility.PI_DISPLAY_TEXT_MINIMUM_LENGTH)

            If textLengthProperty IsNot Nothing Then
                textLengthProperty.DisplayName = String.Format(My.Resources.UI_Strings.str_Hide_Texts_Less_Than_Unit, DimensionConditionalVisibility.DisplayUnitName)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds a fresh RingRenderer2D for the current ring, copies every stored setting onto it,
    ''' stores it in _section2d, and then refreshes the scale and the view. Setters whose settings
    ''' apply only at build time call this, and so do ContextChanged and RemoteDrillingModel.
    ''' </summary>
    Protected Sub setup2dRing()

        ' Without a ring or a ring plane nothing is rebuilt, and the previous renderer, if
        ' there is one, stays in place.
        If _ring Is Nothing Then Return
        If _ring.Ring Is Nothing OrElse _ring.Ring.plane Is Nothing Then Return

        Dim ringPlane As UUBase.Common.Math.Geometry.CoordinatePlane3
        ' For a unit plane normal n, this axis is Up × n: a horizontal direction that lies in
        ' the ring plane. With n = (1, 0, 0) it is (0, 1, 0). With FlipView it is built from
        ' -n, which gives (0, -1, 0). If the normal is vertical, Up × n is zero, so this
        ' construction needs a ring plane that is not horizontal.
        Dim upDirFlat As UUBase.Common.Math.Geometry.Vector3 = UUBase.Common.Math.Geometry.Vector3.Up.crossProduct(If(_FlipView, -1.0 * _ring.Ring.plane.normal, _ring.Ring.plane.normal)).norm
        ' The second axis is n × (Up × n), which is Up projected onto the ring plane. With n =
        ' (1, 0, 0) it is (0, 0, 1). The flipped branch reverses the operand order, which
        ' gives the same (0, 0, 1). So FlipView mirrors the section left to right and keeps up
        ' as up.
        Dim lookDirFlat As UUBase.Common.Math.Geometry.Vector3 = If(_FlipView, upDirFlat.crossProduct(_ring.Ring.plane.normal), _ring.Ring.plane.normal.crossProduct(upDirFlat)).norm

        ' Example with a tilted normal n = (0.6, 0, 0.8): Up × n = (0, 0.6, 0), which normalises
        ' to (0, 1, 0); n × (0, 1, 0) = (-0.8, 0, 0.6), which is Up projected onto the plane at
        ' unit length. The .norm calls matter, because Up × n is shorter than 1 whenever n is not
        ' horizontal.
        Dim _ringView As RingRenderer2D
        ' The plane's origin is the ring's ReferencePoint. Its axes are the two vectors above,
        ' horizontal first and then the in-plane up direction.
        ringPlane = New UUBase.Common.Math.Geometry.CoordinatePlane3(_ring.ReferencePoint,
                                                                     upDirFlat,
                                                                     lookDirFlat)

        'BUG: 37836
        If Not _scenario Is Nothing Then
            ' Without a scenario, the adjacent rings found in the previous build are reused.
            _adjacentRings = HoleLayoutControl.FindAdjacentRings(_ring, _scenario.RingSets, DisplaySettings.AdjacentRingSettings.AdjacentRingTolerance)
        End If

        ' The renderer is built from the ring and the plane. Everything set below comes from this
        ' item's fields, its properties or DisplaySettings.
        _ringView = New RingRenderer2D(_ring, ringPlane)

        With _ringView

            .ShowHoles = _showHoles
            .HoleScale = _HoleScale
            .HoleColor = _HoleLineColor
            .HoleLineStyle = _HoleLineStyle

            .ShowSlotBackground = _ShowSlotBG
            .slotHoleOutOfPlaneStyle = _outOfPlaneSlotHolesStyle
            .ShowCharges = _showCharges
            .ChargeScale = _ChargeScale
            .ShowPrimers = _showPrimers

            ' Read through the property, which goes to DisplaySettings.
            .ShowPivotPoints = ShowPivotPoints
            .ShowReferencePoint = _ShowReferencePoint
            .ReferenceLineLengthAbove = _ReferenceLineLengthAbove
            .ReferenceLineLengthBelow = _ReferenceLineLengthBelow

            .ShowHoleCollarPivotLine = DisplaySettings.PivotPointsDisplaySettings.ShowHoleCollarPivotLines
            .HoleCollarPivotLineColor = DisplaySettings.PivotPointsDisplaySettings.HoleCollarPivotLineStyle.Color
            ' The collar pivot line scale comes from the line style's Thickness here, not from
            ' HoleScale.
            .HoleCollarPivotLineScale = DisplaySettings.PivotPointsDisplaySettings.HoleCollarPivotLineStyle.Thickness
            .HoleCollarPivotLineStyle = DisplaySettings.PivotPointsDisplaySettings.HoleCollarPivotLineStyle.DashStyle

            .ShowHorizontalReferenceLine = _ShowHorizontalReferenceLine
            ' ActiveRing is the same ring the renderer was constructed with.
            .ActiveRing = _ring

            ' These go through the properties, which return the same light-table fields.
            .LightTableRingsAhead = LightTableRingsAhead
            .LightTableRingsAheadLineStyle = LightTableRingsAheadLineStyle

            .LightTableRingsBehind = LightTableRingsBehind
            .LightTableRingsBehindLineStyle = LightTableRingsBehindLineStyle

            .LightTableRingsAheadCharges = LightTableRingsAheadCharges
            .LightTableRingsAheadChargesLineStyle = LightTableRingsAheadChargesLineStyle

            .LightTableRingsBehindCharges = LightTableRingsBehindCharges
            .LightTableRingsBehindChargesLineStyle = LightTableRingsBehindChargesLineStyle

            .ShowLightTableHoles = ShowLightTable

            .ShowPlanOverlay = ShowPlanOverlayHoles
            .PlanOverlayLineStyle = PlanOverlayLineStyle

            .SurveyedHoleColor = SurveyedHoleLineColor
            .SurveyedHoleLineStyle = SurveyedHoleLineStyle
            .SurveyedHoleScale = SurveyedHoleScale
            .ShowSurveyedHoles = ShowSurveyedHoles

            ' The adjacent ring settings come from DisplaySettings. The ring list is whatever the
            ' last search made with a scenario found, or Nothing.
            .AdjacentRingSettings = DisplaySettings.AdjacentRingSettings
            .AdjacentRings = _adjacentRings

            .ShowHoleAngles = _showHoleAngles
            .HoleAngleRoundingPrecision = _holeAngleRoundingPrecision

            .ShowHoleLengths = _showHoleLengths
            .HoleLengthRoundingPrecision = _holeLengthRoundingPrecision
            .HoleLengthAndAngleFont = _HoleLengthAndAngleFont
            .HoleLengthAndAngleTextAlignment = _HoleLengthAndAngleTextAlignment
            .HoleLengthAndAngleTextOffset = _HoleLengthAndAngleTextOffset
            .Units = _Units
            .TextBackgroundTransparent = _TextBackgroundTransparent

            ' This runs only when the blast belongs to a scenario with a non-empty Blasts
            ' list. The second argument is the blast's position in that list.
            If _blast IsNot Nothing AndAlso _blast.Scenario IsNot Nothing AndAlso _blast.Scenario.Blasts IsNot Nothing AndAlso _blast.Scenario.Blasts.Count > 0 Then
                ' Example: a blast at position 2 in its scenario's Blasts list calls
                ' HideChargesByBlast(True, 2).
                .HideChargesByBlast(True, _blast.Scenario.Blasts.IndexOf(_blast))
            End If

            ' FlipView reaches the renderer twice: once through the mirrored plane axes and
            ' once as ReflectView.
            .ReflectView = _FlipView
            .ShowPivotDimensions = _showPivotPointDimensions
            .DimensionLineMinimumLength = DimensionConditionalVisibility.DisplayLineMinimumLength
            .DimensionTextMinimumLength = DimensionConditionalVisibility.DisplayTextMinimumLength
            .PivotEndCapSize = _PivotEndCapSize
            .PivotDimensionColor = _PivotDimensionColor
            .PivotDimensionFont = _PivotDimensionFont
            .PivotDimensionTextOffset = _PivotPointDimensionTextOffset
            .TimingOffset = _timingOffset
            .TimingFont = _timingFont
            .TimingFontColor = _timingFontColor
            .TimingPosition = _timingPosition
            ' _backgroundColor and UsePathReportStyle come from the base item, not from this
            ' class.
            .BackgroundColor = _backgroundColor
            .DistanceAlongBorehole = _DistanceAlongBorehole
            .UsePathReportStyle = UsePathReportStyle
            .ShowDelayType = _ShowDelayType
            ' The reference line is taken from the ring's own ring set.
            .ReferenceLine = _ring.RingSet.ReferenceLine
            .PivotDimensionUnits = _PivotDimensionUnits
            .ShowDrillRigBoundingBox = ShowDrillRigBoundingBox
            .DrillRigBoundingBoxStyle = DrillRigBoundingBoxStyle
            ' Reading the coordinator creates it on first use and hooks RendererInvalidated.
            .RendererDisplaySettings = RingViewItemRendererCoordinator.GetRendererDisplaySettings()
            ' Nothing until a model has been assigned. Each build hands the renderer whatever the
            ' field holds.
            .RemoteDrillingModel = _RemoteDrillingModel

        End With

        ' This is assigned before setupScale and Setup2DView, because both read _section2d.
        _section2d = _ringView

        setupScale()
        ' Setup2DView runs after the scale has been set on the new renderer.
        Setup2DView()

        If IsViewCenteredOnRing Then
            ' This uses MyBase.Center, because the overridden Center setter drops every value
            ' while centering is on.
            MyBase.Center = _ringView.CenterPointOfRing
        End If

    End Sub

    ''' <summary>
    ''' Sets the scale multiplier, the scale visibility and the overlay grid on the current
    ''' renderer, using ScaleUnits, the project's Metric flag and DisplaySettings.
    ''' </summary>
    Protected Sub setupScale()
        'Create View Scale
        If _section2d Is Nothing Then Return

        ' Any unit other than Imperial stays metric unless the Project case below finds a project
        ' whose Metric is False.
        Dim isMetric As Boolean = True

        ' UnitType.Project follows the project's Metric flag and falls back to metric when
        ' there is no project. Imperial always gives feet.
        If _project IsNot Nothing And _ScaleUnits = UnitType.Project Then
            ' Example: with ScaleUnits = Project and a project whose Metric is False, isMetric
            ' becomes False and the multiplier is about 3.28084.
            isMetric = _project.Metric

        End If

        If _ScaleUnits = UnitType.Imperial Then
            isMetric = False

        End If
        ' Metric keeps a multiplier of 1. Imperial uses the length of one meter in feet, about
        ' 3.28084.
        _section2d.ScaleMultipler = If(isMetric, 1.0, UUBase.Common.Math.Units.Length.Convert(1.0, UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.Foot))
        ' ShowScale is derived from DisplaySettings, so the visible scale follows the grid overlay
        ' type.
        _section2d.ShowScale = ShowScale
        ' The overlay type is set to the elevation grid on every call, whatever ShowScale says.
        _section2d.OverlayGrid = SectionRenderer2D.GridOverlyType.ElevationGrid
        Dim ringView As RingRenderer2D = CType(_section2d, RingRenderer2D)

    End Sub

#Region "Persistance"
    ''' <summary>A ring view with the main window's default light-table, overlay and drill-rig styles, full-size holes and charges, and the fonts of its grid labels.</summary>
    Public Sub New()
        ' The four light-table styles are assigned to fields directly, so their handlers come from
        ' InitializeHandlers at the end.
        _lightTableRingsAheadLineStyle = New LineStyle2(Color.LightGray, 1.0!, Drawing2D.DashStyle.Solid)
        _lightTableRingsBehindLineStyle = New LineStyle2(Color.LightGray, 1.0!, Drawing2D.DashStyle.Solid)
        _lightTableRingsAheadLineStyle_Charges = New LineStyle2(Color.LightGray, 1.0!, Drawing2D.DashStyle.Solid)
        _lightTableRingsBehindLineStyle_Charges = New LineStyle2(Color.LightGray, 1.0!, Drawing2D.DashStyle.Solid)
        _planOverlayLineStyle = New HoleOverlaySettings().OverlayLineStyle
        ' No renderer exists yet, so the setter only stores the style, attaches its handler and
        ' raises the change event.
        DrillRigBoundingBoxStyle = New LineStyle2(Color.Gray, 1.0!, Drawing2D.DashStyle.Solid)
        ' All three scales start at 1.0, because their positive-only setters would refuse the zero
        ' default.
        _HoleScale = 1.0! : _ChargeScale = 1.0! : _surveyedHoleScale = 1.0!
        ' One font instance is the default for hole length and angle text, pivot dimensions and
        ' delay timings.
        _HoleLengthAndAngleFont = New Font(My.Resources.UI_Strings.font_MS_Shell_Dlg, 10)
        _PivotDimensionFont = _HoleLengthAndAngleFont
        _timingFont = _HoleLengthAndAngleFont
        ' Called last, after every style assigned directly to a field exists.
        InitializeHandlers()
    End Sub

    ''' <summary>The view read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As System.IO.Stream)
        ' ReadFromStream assigns the style fields directly, so the handlers are attached after it
        ' finishes.
        ReadFromStream(inputStream)
        InitializeHandlers()
    End Sub

    ''' <summary>Reads what writeToStream writes, in its order (the pivot values before the light table are held again in the display settings).</summary>
    Public Overrides Sub ReadFromStream(ByVal inputStream As System.IO.Stream)
        ' The base class reads its block first, matching writeToStream, which writes the base
        ' block before this one.
        MyBase.ReadFromStream(inputStream)
        ' The reader is not disposed, so the caller's stream stays open.
        Dim reader As New System.IO.BinaryReader(inputStream)
        ' Every value below is read without looking at the number, so the layout must match the
        ' current writeToStream exactly.
        VersionHelpers.CheckVersion(SAVE_VIEW_VERSION, reader.ReadInt32(), Me.GetType.Name)
        _ChargeScale = reader.ReadSingle()
        _showPrimers = reader.ReadBoolean()
        _showHoles = reader.ReadBoolean()
        _showCharges = reader.ReadBoolean()
        _ScaleUnits = CType(reader.ReadInt32(), UnitType)
        ' This fills the field only. The ShowScale property comes from DisplaySettings, which is
        ' loaded from the JSON further down.
        _ShowScale = reader.ReadBoolean()
        _FlipView = reader.ReadBoolean()
        ' The ShowPivotPoints value is read and dropped; the pivot state comes back with
        ' DisplaySettings.
        reader.ReadBoolean()
        _ShowReferencePoint = reader.ReadBoolean()
        _HoleScale = reader.ReadSingle()
        _HoleLineColor = reader.ReadColor()
        _HoleLineStyle = CType(reader.ReadInt32(), Drawing2D.DashStyle)
        ' The three version 8 collar pivot values are read and dropped for the same reason.
        reader.ReadBoolean() : reader.ReadColor() : reader.ReadInt32()
        _ReferenceLineLengthAbove = reader.ReadSingle()
        _ReferenceLineLengthBelow = reader.ReadSingle()
        _ShowHorizontalReferenceLine = reader.ReadBoolean()
        ' This is the marker written before the light table block, and its value is not used.
        reader.ReadBoolean()
        ' LightTableSettings reads its own block directly from inputStream, and reading then
        ' continues through reader.
        Dim lightTable As New LightTableSettings(inputStream)
        _showLightTable = lightTable.ShowLightTableHoles
        _LightTableRingsAhead = lightTable.LightTableRingsAhead
        _lightTableRingsAheadLineStyle = lightTable.LightTableRingsAheadLineStyle
        _LightTableRingsBehind = lightTable.LightTableRingsBehind
        _lightTableRingsBehindLineStyle = lightTable.LightTableRingsBehindLineStyle
        _LightTableRingsAheadCharges = lightTable.LightTableRingsAheadForCharges
        _lightTableRingsAheadLineStyle_Charges = lightTable.LightTableRingsAheadChargesLineStyle
        _LightTableRingsBehind_Charges = lightTable.LightTableRingsBehindForCharges
        _lightTableRingsBehindLineStyle_Charges = lightTable.LightTableRingsBehindChargesLineStyle
        ' The marker written before the hole overlay block.
        reader.ReadBoolean()
        Dim holeOverlay As New HoleOverlaySettings(inputStream)
        _ShowPlanOverlay = holeOverlay.ShowHoleOverlay
        _planOverlayLineStyle = holeOverlay.OverlayLineStyle
        _ShowSlotBG = reader.ReadBoolean()
        _outOfPlaneSlotHolesStyle = CType(reader.ReadInt32(), Drawing2D.DashStyle)
        _showSurveyedHoles = reader.ReadBoolean()
        _surveyedHoleScale = reader.ReadSingle()
        _SurveyedHoleLineStyle = CType(reader.ReadInt32(), Drawing2D.DashStyle)
        _SurveyedHoleLineColor = reader.ReadColor()
        _showHoleLengths = reader.ReadBoolean()
        ' ReadFont, ReadColor and ReadPoint match the Font, Color and Point writes in
        ' writeToStream.
        _HoleLengthAndAngleFont = reader.ReadFont()
        _HoleLengthAndAngleTextAlignment = CType(reader.ReadInt32(), GDIHelper.TextAlignmentOptions)
        _HoleLengthAndAngleTextOffset = reader.ReadSingle()
        _Units = CType(reader.ReadInt32(), UnitType)
        _holeLengthRoundingPrecision = reader.ReadInt32()
        _TextBackgroundTransparent = reader.ReadBoolean()
        _showHoleAngles = reader.ReadBoolean()
        _holeAngleRoundingPrecision = reader.ReadInt32()
        ' FlipView again, from the version 18 values, overwriting the value read earlier.
        _FlipView = reader.ReadBoolean()
        _showPivotPointDimensions = reader.ReadBoolean()
        _PivotEndCapSize = reader.ReadSingle()
        _PivotDimensionColor = reader.ReadColor()
        _PivotDimensionFont = reader.ReadFont()
        _PivotPointDimensionTextOffset = reader.ReadSingle()
        ' Assigned to the field, so no centering happens during the read.
        _IsViewCenteredOnRing = reader.ReadBoolean()
        _timingOffset = reader.ReadPoint()
        _timingFont = reader.ReadFont()
        _timingPosition = CType(reader.ReadInt32(), TablePositionOptions.TimingPositioning)
        _DistanceAlongBorehole = reader.ReadSingle()
        _ShowDelayType = CType(reader.ReadInt32(), TableSortOptions.RingDelayTypeFilter)
        _ShowDrillRigBoundingBox = reader.ReadBoolean()
        ' Assigned through the property, which detaches the previous style's handler and attaches
        ' one to the new style.
        DrillRigBoundingBoxStyle = UUBase.Common.Serialization.BinaryReaderExtensions.ReadLineStyle(reader)
        _PivotDimensionUnits = CType(reader.ReadInt32(), UnitType)
        _timingFontColor = reader.ReadColor()
        ' Reading DisplaySettings creates it first if needed. The package deserialised from the
        ' JSON string is then loaded into it.
        Aegis.Serialization.RingViewItemDisplaySettingsDP.LoadFromDataPackage(UUBase.Common.Serialization.JSONHelper.Deserialize(Of Aegis.Serialization.RingViewItemDisplaySettingsDP)(reader.ReadString(), Aegis.Serialization.SerializationBinder.SerializationSettings()), DisplaySettings)
        ' Reading DimensionConditionalVisibility creates it and hooks its handler. If no renderer
        ' exists yet, that handler changes nothing.
        DimensionConditionalVisibility.DisplayLineMinimumLength = reader.ReadDouble()
        DimensionConditionalVisibility.DisplayTextMinimumLength = reader.ReadDouble()
    End Sub

    ''' <summary>
    ''' saveAsReleaseVersion is passed to the base and to the two settings blocks. This class writes
    ''' its own values the same way, whatever that version is.
    ''' </summary>
    Public Overrides Sub writeToStream(ByVal outputStream As System.IO.Stream, ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)


        ' This writer is not wrapped in Using, because disposing a BinaryWriter closes the
        ' stream beneath it, and outputStream belongs to the caller.
        Dim binaryStream As New System.IO.BinaryWriter(outputStream)


        ' The version number opens this class's block, after the base class data. Every value
        ' after it is positional, so the order of these writes is the format. New values go at
        ' the end, and SAVE_VIEW_VERSION is raised with them.
        binaryStream.Write(SAVE_VIEW_VERSION) 'Version


        ' ChargeScale opens the values, followed by the three show flags.
        binaryStream.Write(_ChargeScale)
        binaryStream.Write(_showPrimers)

        binaryStream.Write(_showHoles)
        binaryStream.Write(_showCharges)

        'Version 4
        binaryStream.Write(CInt(_ScaleUnits))
        binaryStream.Write(_ShowScale)

        ' FlipView is written here and again in the version 18 block. Both copies are part of
        ' the layout and must stay in place.
        binaryStream.Write(_FlipView)
        ' ReadFromStream reads this value back and drops it.
        binaryStream.Write(ShowPivotPoints)

        'Version 5:
        binaryStream.Write(_ShowReferencePoint)

        'Version 6
        binaryStream.Write(_HoleScale)
        binaryStream.Write(_HoleLineColor)
        ' Enums go out as Int32 through CInt, so the stream keeps their numeric values.
        ' Renumbering one of these enums changes what saved items read back as.
        binaryStream.Write(CInt(_HoleLineStyle))

        'Version 8
        binaryStream.Write(ShowHoleCollarPivotLines)
        ' These pivot line values come from DisplaySettings. ReadFromStream reads all three and
        ' drops them.
        binaryStream.Write(HoleCollarPivotLineColor)
        binaryStream.Write(CInt(HoleCollarPivotLineStyle))

        'Version 7
        binaryStream.Write(_ReferenceLineLengthAbove)
        ' These sit after the version 8 pivot line values. Position in the stream, not the
        ' version note, decides where each value is read.
        binaryStream.Write(_ReferenceLineLengthBelow)
        binaryStream.Write(_ShowHorizontalReferenceLine)

        'Version 9

        Dim lightTableSettings = New LightTableSettings With
        {
            .ShowLightTableHoles = _showLightTable,
            .LightTableRingsAhead = _LightTableRingsAhead,
            .LightTableRingsAheadLineStyle = _lightTableRingsAheadLineStyle,
            .LightTableRingsBehind = _LightTableRingsBehind,
            .LightTableRingsBehindLineStyle = _lightTableRingsBehindLineStyle,
            .LightTableRingsAheadForCharges = _LightTableRingsAheadCharges,
            .LightTableRingsAheadChargesLineStyle = _lightTableRingsAheadLineStyle_Charges,
            .LightTableRingsBehindForCharges = _LightTableRingsBehind_Charges,
            .LightTableRingsBehindChargesLineStyle = _lightTableRingsBehindLineStyle_Charges
        }
        ' The flag is always True, because the object is built just above. It stays in the
        ' stream as a marker ahead of the block. The settings object then writes to
        ' outputStream itself, between writes made through binaryStream, so these steps must
        ' keep this order.
        binaryStream.Write(lightTableSettings IsNot Nothing)
        ' The light table block is written by the settings object itself, with the release version
        ' passed on.
        lightTableSettings.Write(outputStream, saveAsReleaseVersion)
        Dim holeOverlaySettings = New HoleOverlaySettings With
        {
            .ShowHoleOverlay = _ShowPlanOverlay,
            .OverlayLineStyle = _planOverlayLineStyle
        }

        ' The marker flag for the hole overlay block, which is always True, as with the light
        ' table marker.
        binaryStream.Write(holeOverlaySettings IsNot Nothing)
        holeOverlaySettings.Write(outputStream, saveAsReleaseVersion)
        binaryStream.Write(_ShowSlotBG)

        binaryStream.Write(CInt(_outOfPlaneSlotHolesStyle))

        'v10
        binaryStream.Write(ShowSurveyedHoles)
        binaryStream.Write(SurveyedHoleScale)
        binaryStream.Write(CInt(SurveyedHoleLineStyle))
        binaryStream.Write(SurveyedHoleLineColor)

        binaryStream.Write(_showHoleLengths)
        ' Fonts and colors go through the writer's own overloads, which ReadFont and ReadColor
        ' read back.
        binaryStream.Write(_HoleLengthAndAngleFont)

        binaryStream.Write(CInt(_HoleLengthAndAngleTextAlignment))
        binaryStream.Write(_HoleLengthAndAngleTextOffset)
        binaryStream.Write(CInt(_Units))
        binaryStream.Write(_holeLengthRoundingPrecision)
        binaryStream.Write(_TextBackgroundTransparent)

        binaryStream.Write(_showHoleAngles)
        binaryStream.Write(_holeAngleRoundingPrecision)
        'version 18
        binaryStream.Write(_FlipView)
        binaryStream.Write(_showPivotPointDimensions)

        binaryStream.Write(_PivotEndCapSize)

        'version 19

        binaryStream.Write(_PivotDimensionColor)

        'version 20

        binaryStream.Write(_PivotDimensionFont)
        'version 21
        binaryStream.Write(_PivotPointDimensionTextOffset)

        'version 22
        binaryStream.Write(_IsViewCenteredOnRing)

        'version 23
        binaryStream.Write(Me.TimingOffset)

        'version 24
        binaryStream.Write(Me.TimingFont)

        'version 28
        binaryStream.Write(CInt(TimingPosition))
        ' Distance and delay type close the version 28 values.
        binaryStream.Write(DistanceAlongBorehole)
        binaryStream.Write(CInt(Me.ShowDelayType))

        'version 30
        binaryStream.Write(ShowDrillRigBoundingBox)
        ' The style is written through an extension writer and read back with ReadLineStyle.
        UUBase.Common.Serialization.BinaryWriterExtensions.Write(binaryStream, DrillRigBoundingBoxStyle)

        'Version 31
        binaryStream.Write(CInt(_PivotDimensionUnits))

        binaryStream.Write(TimingFontColor)

        ' The whole DisplaySettings object goes in as one JSON string, which BinaryWriter
        ' stores with a length prefix.
        Dim displaySettingsJson = UUBase.Common.Serialization.JSONHelper.Serialize(Aegis.Serialization.RingViewItemDisplaySettingsDP.GetDataPackage(DisplaySettings), Aegis.Serialization.SerializationBinder.SerializationSettings())
        binaryStream.Write(displaySettingsJson)

        ' The two minimum lengths are the last values in the block. Anything new goes after
        ' them.
        binaryStream.Write(DimensionConditionalVisibility.DisplayLineMinimumLength)
        binaryStream.Write(DimensionConditionalVisibility.DisplayTextMinimumLength)


        ' This flushes without closing, so outputStream stays usable for whatever the caller
        ' writes next.
        binaryStream.Flush()



    End Sub

    ''' <summary>
    ''' This attaches handlers for style fields that were assigned without going through their
    ''' setters. Call it once: each call adds another handler, and a second call would raise
    ''' every style change twice.
    ''' </summary>
    Protected Sub InitializeHandlers()
        ' Each style gets one handler here, and styles that are Nothing are skipped.
        If _lightTableRingsAheadLineStyle IsNot Nothing Then
            AddHandler _lightTableRingsAheadLineStyle.PropertyChanged, AddressOf _lightTableRingsAheadLineStyle_changed
        End If
        If _lightTableRingsBehindLineStyle IsNot Nothing Then
            AddHandler _lightTableRingsBehindLineStyle.PropertyChanged, AddressOf _lightTableRingsBehindLineStyle_changed
        End If

        If _lightTableRingsAheadLineStyle_Charges IsNot Nothing Then
            AddHandler _lightTableRingsAheadLineStyle_Charges.PropertyChanged, AddressOf _lightTableRingsAheadLineStyle_Charges_changed
        End If
        If _lightTableRingsBehindLineStyle_Charges IsNot Nothing Then
            AddHandler _lightTableRingsBehindLineStyle_Charges.PropertyChanged, AddressOf _lightTableRingsBehindLineStyle_Charges_changed
        End If

        If _planOverlayLineStyle IsNot Nothing Then
            AddHandler _planOverlayLineStyle.PropertyChanged, AddressOf _planOverlayLineStyle_changed
        End If
        ' The mesh, polyline and point handlers are attached here too, once for each instance.
        AttachMeshDisplaySettingsHandler()

        AttachPolylineDisplaySettingsHandler()
        AttachPointDisplaySettingsHandler()

    End Sub

    ''' <summary>
    ''' The display name of this item type, taken from the resources.
    ''' </summary>
    Public Overrides ReadOnly Property ItemName() As String
        Get
            Return My.Resources.UI_Strings.str_Ring_View
        End Get
    End Property

#End Region


    ''' <summary>
    ''' These setters have no equality check, so assigning each value to itself raises
    ''' PropertyChanged for it after DisplaySettings has changed underneath.
    ''' </summary>
    Private Sub UpdateHoleAndPivotDisplaySettings()
        ' Each assignment raises PropertyChanged for its own property: ShowPivotPoints first, then
        ' the three collar pivot values.
        ShowPivotPoints = DisplaySettings.PivotPointsDisplaySettings.ShowPivotPoints
        ShowHoleCollarPivotLines = DisplaySettings.PivotPointsDisplaySettings.ShowHoleCollarPivotLines
        HoleCollarPivotLineColor = DisplaySettings.PivotPointsDisplaySettings.HoleCollarPivotLineStyle.Color
        HoleCollarPivotLineStyle = DisplaySettings.PivotPointsDisplaySettings.HoleCollarPivotLineStyle.DashStyle
    End Sub

    Private _ringViewItemDisplaySettings As RingViewItemDisplaySettings
    Public Const PI_DISPLAY_SETTINGS As String = "DisplaySettings"
    <Browsable(False)>
    Public ReadOnly Property DisplaySettings As RingViewItemDisplaySettings
        Get
            ' This is built on first read with a grid that hides the X and Y axes and shows Z.
            ' It picks step sizes automatically, draws black minor lines at alpha 64 and major
            ' lines at alpha 128, and rounds X and Y labels with a LabelRounding of 1.
            If _ringViewItemDisplaySettings Is Nothing Then
                Dim ringGridSettings = New GridDisplaySettings
                ringGridSettings.XAxisDisplaySettings.AutomaticStepSize = True
                ringGridSettings.YAxisDisplaySettings.AutomaticStepSize = True
                ringGridSettings.ZAxisDisplaySettings.AutomaticStepSize = True
                ringGridSettings.XAxisDisplaySettings.ShowAxis = False
                ringGridSettings.YAxisDisplaySettings.ShowAxis = False
                ringGridSettings.ZAxisDisplaySettings.ShowAxis = True
                ringGridSettings.XAxisDisplaySettings.MinorLineStyle = New UUBase.Common.ObjectStyles.LineStyle2(Color.FromArgb(64, Color.Black), 1, Drawing2D.DashStyle.Solid)
                ringGridSettings.XAxisDisplaySettings.MajorLineStyle = New UUBase.Common.ObjectStyles.LineStyle2(Color.FromArgb(128, Color.Black), 1, Drawing2D.DashStyle.Solid)
                ringGridSettings.YAxisDisplaySettings.MinorLineStyle = New UUBase.Common.ObjectStyles.LineStyle2(Color.FromArgb(64, Color.Black), 1, Drawing2D.DashStyle.Solid)
                ringGridSettings.YAxisDisplaySettings.MajorLineStyle = New UUBase.Common.ObjectStyles.LineStyle2(Color.FromArgb(128, Color.Black), 1, Drawing2D.DashStyle.Solid)
                ringGridSettings.ZAxisDisplaySettings.MinorLineStyle = New UUBase.Common.ObjectStyles.LineStyle2(Color.FromArgb(64, Color.Black), 1, Drawing2D.DashStyle.Solid)
                ringGridSettings.ZAxisDisplaySettings.MajorLineStyle = New UUBase.Common.ObjectStyles.LineStyle2(Color.FromArgb(128, Color.Black), 1, Drawing2D.DashStyle.Solid)
                ringGridSettings.XAxisDisplaySettings.LabelTextStyle = New UUBase.Common.ObjectStyles.TextStyle With {
                    .TextFont = New Font(My.Resources.UI_Strings.font_MS_Shell_Dlg, 10)
                }
                ringGridSettings.XAxisDisplaySettings.LabelTextStyle = New UUBase.Common.ObjectStyles.TextStyle With {
                    .TextFont = New Font(My.Resources.UI_Strings.font_MS_Shell_Dlg, 10)
                }
                ringGridSettings.YAxisDisplaySettings.LabelTextStyle = New UUBase.Common.ObjectStyles.TextStyle With {
                    .TextFont = New Font(My.Resources.UI_Strings.font_MS_Shell_Dlg, 10)
                }
                ' Label rounding is applied on the X and Y axes. The Z axis, the only one shown,
                ' keeps its default label style and rounding.
                ringGridSettings.XAxisDisplaySettings.LabelRounding = 1
                ringGridSettings.YAxisDisplaySettings.LabelRounding = 1
                ringGridSettings.XAxisDisplaySettings.ApplyRounding = True
                ringGridSettings.YAxisDisplaySettings.ApplyRounding = True

                ' Only GridSettings is chosen here. Every other part keeps what the
                ' RingViewItemDisplaySettings constructor gives it.
                _ringViewItemDisplaySettings = New RingViewItemDisplaySettings() With {
                    .GridSettings = ringGridSettings
                }

            End If


            Return _ringViewItemDisplaySettings
        End Get
    End Property

    ''' <summary>
    ''' Created lazily by the property below, not in either constructor.
    ''' </summary>
    Private _ringViewItemRendererCoordinator As RingViewItemRendererCoordinator
    Private ReadOnly Property RingViewItemRendererCoordinator() As RingViewItemRendererCoordinator
        Get
            If _ringViewItemRendererCoordinator Is Nothing Then
                ' This is created on first use, with RendererInvalidated hooked once.
                _ringViewItemRendererCoordinator = New RingViewItemRendererCoordinator(Me)
                ' Hooked once, when the coordinator is created.
                AddHandler _ringViewItemRendererCoordinator.RendererInvalidated, AddressOf _ringViewItemRendererCoordinator_RendererInvalidated
            End If
            Return _ringViewItemRendererCoordinator
        End Get
    End Property

    ''' <summary>
    ''' This exposes the same lazily created coordinator, but only through the interface.
    ''' </summary>
    Private ReadOnly Property Coordinator As ICoordinateRendererSettings Implements IContainSettingsCoordinator.Coordinator
        Get
            ' Both access paths return the same instance.
            Return RingViewItemRendererCoordinator
        End Get
    End Property
    ''' <summary>
    ''' Hidden from the grid. It returns the inherited ring set field as it is.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property AssociatedRingset As RingSet
        Get
            Return _ringSet
        End Get
    End Property

    Private Sub _ringViewItemRendererCoordinator_RendererInvalidated(propertyName As String)
        ' An empty or missing name skips the adjacent ring check, but the updates below still run.
        If Not String.IsNullOrEmpty(propertyName) Then
            ' Only a change of AdjacentRingSettings refreshes the adjacent rings, and only on
            ' the live renderer. The _adjacentRings field keeps the list from the last build.
            If String.Equals(propertyName, NameOf(Aegis.RingViewItemDisplaySettings.AdjacentRingSettings)) Then
                ' TryCast yields Nothing when there is no renderer, and the search is also skipped
                ' when there is no scenario.
                Dim ringRendererInstance = TryCast(_section2d, RingRenderer2D)
                If ringRendererInstance IsNot Nothing AndAlso _scenario IsNot Nothing Then
                    ringRendererInstance.AdjacentRings = HoleLayoutControl.FindAdjacentRings(_ring, _scenario.RingSets, DisplaySettings.AdjacentRingSettings.AdjacentRingTolerance)
                End If
            End If
        End If

        ' ShowScale and PrimerScale read from DisplaySettings, so their change events are
        ' raised here too.
        UpdateHoleAndPivotDisplaySettings()
        ' DisplaySettings is announced under its constant on every invalidation.
        OnPropertyChanged(PI_DISPLAY_SETTINGS)
        OnPropertyChanged(NameOf(ShowScale))
        OnPropertyChanged(NameOf(PrimerScale))
    End Sub

    ''' <summary>
    ''' These three overrides hand parts of DisplaySettings to the base item.
    ''' </summary>
    Protected Overrides ReadOnly Property WireframeRenderSettings As WireframeRenderSettings
        Get
            Return DisplaySettings.WireframeRenderSettings
        End Get
    End Property


    Protected Overrides ReadOnly Property PolylineRenderSettings As Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineRenderSettings
        Get
            Return DisplaySettings.PolylineRenderSettings
        End Get
    End Property

    Protected Overrides ReadOnly Property PointRenderSettings As Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.AnnotatedPointDisplaySettings
        Get
            Return DisplaySettings.AnnotatedPointDisplaySettings
        End Get
    End Property

    ''' <summary>
    ''' Subscribed only in the DimensionConditionalVisibility getter, once, when that object is
    ''' created.
    ''' </summary>
    Private Sub _DimensionConditionalVisibility_changed()
        ' Before the renderer exists, changes raise no PropertyChanged. setup2dRing later
        ' copies both minimum lengths onto the new renderer.
        Dim sec = TryCast(_section2d, RingRenderer2D)
        If sec IsNot Nothing Then

            ' The field is read directly. It always exists when this handler runs, because the
            ' handler is attached right after the object is created.
            sec.DimensionLineMinimumLength = _DimensionConditionalVisibility.DisplayLineMinimumLength
            sec.DimensionTextMinimumLength = _DimensionConditionalVisibility.DisplayTextMinimumLength


            ' Raised only when a renderer has taken the new lengths.
            OnPropertyChanged(PI_DIMENSION_CONDITIONAL_VISIBILITY)

        End If
    End Sub


End Class
