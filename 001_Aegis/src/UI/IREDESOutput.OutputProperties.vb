' Holds the export options for an IREDES output form. Most options keep a private backing field,
' skip the setter when the value is unchanged, and then copy the new value into the matching form
' control. The exceptions are HoleLineStart, which reads and writes its combo box directly with no
' field, and RingCoordinateConvention, which passes every assignment on to
' SetRingCoordinateConvention. PrefixWithStopeName writes its value into each FileNamePreview in
' SelectedRings. So SelectedRings must be populated before that property first changes.
Namespace UI
Partial Public Class IREDESOutput
    Inherits System.Windows.Forms.Form
    Implements ComponentModel.INotifyPropertyChanged

    '============================================================================
#Region "Properties"

    ''' <summary>
    ''' These auto-properties only store their values. Setting them updates no control.
    ''' </summary>
    Public Property DefaultPath As String

    Public Property TransformCoordinates As Boolean

    Public Property SeparateSlotHoles As Boolean

    Public Property FilePrefix As String

    Public Property FileSuffix As String

    Public Property PrefixWithStopeName As Boolean
        Get
            Return _PrefixWithStopeName
        End Get
        Set(value As Boolean)
            ' The previews are touched only when the value changes. Once it does change,
            ' SelectedRings must already be assigned, because For Each over Nothing throws.
            If _PrefixWithStopeName <> value Then
                _PrefixWithStopeName = value
                For Each FNP As FileNamePreview In SelectedRings
                    FNP.IncludeStopeInName = _PrefixWithStopeName
                Next
            End If
        End Set
    End Property
    ''' <summary>
    ''' This defaults to False. Assigning False before any True therefore exits early and never
    ''' reads SelectedRings.
    ''' </summary>
    Private _PrefixWithStopeName As Boolean

    Public Property IsMetric As Boolean
        Get
            Return mIsMetric
        End Get
        Set(value As Boolean)
            mIsMetric = value
            ' The checkbox is only ever made visible here. After one False assignment it stays
            ' visible even if True is set later.
            If mIsMetric Then Exit Property
            ' We need this here in case an option data file contains data in both imperial and metric formats.
            ConvertToImperialCheckBox.Visible = True
        End Set
    End Property
    Private mIsMetric As Boolean

    Public Property SelectedDrill As IREDES.Core.Drill

    Public Property AllowUserToEditRingCoordinateSystem As Boolean
        Get
            Return _AllowUserToEditRingCoordinateSystem
        End Get
        Set(value As Boolean)
            _AllowUserToEditRingCoordinateSystem = value
            ' The whole group box is enabled or disabled on every assignment, with no check for an
            ' unchanged value.
            RingCoordinateSystemGroupbox.Enabled = _AllowUserToEditRingCoordinateSystem
        End Set
    End Property
    Private _AllowUserToEditRingCoordinateSystem As Boolean

    ''' <summary>
    ''' Set to <b>True</b> if the transformation origin should be the intersection between the 0 degree
    ''' reference line and the cam circle.
    ''' </summary>
    Public Property UseReferenceLineIntersectionAsTransformationOrigin As Boolean

#Region "NAV Holes"

    ''' <summary>
    ''' Specifies the type of hole position data to include in the output file.
    ''' </summary>
    Public Property RingCoordinateConvention As IREDES.Core.Ring.Transformation
        Get
            Return _RingCoordinateConvention
        End Get
        Set(value As IREDES.Core.Ring.Transformation)

            _RingCoordinateConvention = value

            ' There is no equality guard here, so an equal value still reaches
            ' SetRingCoordinateConvention. The field is assigned first, so the property already
            ' returns the new value during that call.
            SetRingCoordinateConvention(_RingCoordinateConvention)

        End Set
    End Property
    Private _RingCoordinateConvention As IREDES.Core.Ring.Transformation

    Private ReadOnly Property CaptionText As String
        Get
            Return ""
        End Get
    End Property

    Public Property IncludeSurveyed As Boolean
        Get
            Return _IncludeSurveyed
        End Get
        Set(value As Boolean)
            ' The guard means a handler that writes the same value back from the checkbox ends
            ' here instead of recursing.
            If value = _IncludeSurveyed Then Exit Property
            _IncludeSurveyed = value
            ckbIncludeSurveyed.Checked = _IncludeSurveyed
        End Set
    End Property
    Private _IncludeSurveyed As Boolean

    Public Property HoleLineStart As eHoleLineStart
        Get
            ' The combo box is the only storage, so the value read is whatever the control
            ' currently shows.
            Return CType(cmbHoleLineStart.SelectedEnumValue, eHoleLineStart)
        End Get
        Set(value As eHoleLineStart)
            cmbHoleLineStart.SelectedEnumValue = value
        End Set
    End Property

    Public Property IncludeNAVHoles As Boolean
        Get
            Return _IncludeNAVHoles
        End Get
        Set(value As Boolean)
            If value = _IncludeNAVHoles Then Exit Property
            _IncludeNAVHoles = value
            IncludeNAVHolesCheckbox.Checked = value
        End Set
    End Property

    Public Property NAVHoleOrigin As Integer
        Get
            Return _NAVHoleOrigin
        End Get
        Set(value As Integer)
            If value = _NAVHoleOrigin Then Exit Property
            _NAVHoleOrigin = value
            ' The value is used directly as a list index, so it must be -1 or a valid item index.
            ' Otherwise the ComboBox throws, but only after the field has already been updated.
            NAVHolesOriginDropdown.SelectedIndex = value
        End Set
    End Property
    Private _NAVHoleOrigin As Integer

    Public Property NAVHoleDiameter As Double
        Get
            Return _NAVHoleDiameter
        End Get
        Set(value As Double)
            ' The Double comparison is exact, and NaN never equals itself, so assigning NaN always
            ' reaches the textbox.
            If _NAVHoleDiameter = value Then Exit Property
            _NAVHoleDiameter = value
            NAVHoleDiameterTextbox.Value = value
        End Set
    End Property
    Private _NAVHoleDiameter As Double

#End Region

    Public Property BackNAVPointLabel As String
        Get
            Return _BackNAVPointLabel
        End Get
        Set(ByVal Value As String)
            ' String.Compare treats two Nothing values as equal, so assigning Nothing twice exits
            ' here.
            If String.Compare(_BackNAVPointLabel, Value) = 0 Then Exit Property
            _BackNAVPointLabel = Value
            BackSightLabelTextbox.Text = Value
        End Set
    End Property
    Private _BackNAVPointLabel As String

    Public Property FrontNAVPointLabel As String
        Get
            Return _FrontNAVPointLabel
        End Get
        Set(ByVal Value As String)
            If String.Compare(_FrontNAVPointLabel, Value) = 0 Then Exit Property
            _FrontNAVPointLabel = Value
            FrontSiteLabelTextbox.Text = Value
        End Set
    End Property
    Private _FrontNAVPointLabel As String

    ''' <summary>
    ''' This stays Nothing until it is assigned elsewhere in the class. Its items are the previews
    ''' that PrefixWithStopeName updates.
    ''' </summary>
    Private SelectedRings As ComponentModel.BindingList(Of FileNamePreview)

#End Region

End Class

End Namespace
