Imports UUBase.Common.Serialization
Imports calmeZo.Utilities.Serialization.Binary

' Moved here from ReportSettingsSection.vb (the settings section form) so that the settings data
' class builds on its own.

<System.ComponentModel.TypeConverter(GetType(UUBase.Common.TypeConversion.GenericTypeConverter(Of AdjacentRingsDisplaySettings)))>
Public Class AdjacentRingsDisplaySettings
    Implements System.ComponentModel.INotifyPropertyChanged, UUBase.Common.Core.Interfaces.IStreamable, UUBase.Common.Core.Interfaces.IBindableObject

    ''' <summary>
    ''' Adjacent rings hidden, a tolerance of 0.1, light grey solid lines of thickness 1 for the
    ''' adjacent holes and reference lines, the reference line and hole labels hidden.
    ''' </summary>
    Public Sub New()
        _ShowAdjacentRings = False
        _AdjacentRingTolerance = 0.1R
        _AdjacentRingsHoleStyle = New UUBase.Common.ObjectStyles.LineStyle2(Drawing.Color.LightGray, 1.0!, Drawing.Drawing2D.DashStyle.Solid)
        _AdjacentRingReferenceLineStyle = New UUBase.Common.ObjectStyles.LineStyle2(Drawing.Color.LightGray, 1.0!, Drawing.Drawing2D.DashStyle.Solid)
        _ShowAdjacentRingNames_deprecated = UUBase.Common.Sorting.TableSortOptions.RingNamePositionFilter.NotDisplayed
    End Sub

    ''' <summary>
    ''' Settings read from a stream written by <see cref="Write"/>.
    ''' </summary>
    Public Sub New(inputStream As IO.Stream)
        Me.New()
        Read(inputStream)
    End Sub

#Region "Fields"
    Public Const PI_ADJACENT_RING_SETTINGS = "AdjacentRingSettings"

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Public Const SHOW_ADJACENT_RINGS_PI = "ShowAdjacentRings"
    Protected _ShowAdjacentRings As Boolean

    Protected _ShowAdjacentRingNames_deprecated As UUBase.Common.Sorting.TableSortOptions.RingNamePositionFilter

    Public Const ADJACENT_RING_TOLERANCE_PI = "AdjacentRingTolerance"
    Protected _AdjacentRingTolerance As Double

    Public Const ADJACENT_RING_HOLE_STYLE_PI = "AdjacentRingsHoleStyle"
    Protected _AdjacentRingsHoleStyle As UUBase.Common.ObjectStyles.LineStyle2

    Public Const PI_SHOW_ADJACENT_RING_HOLES = "ShowAdjacentRingHoles"
    Protected _ShowAdjacentRingHoles As Boolean

    Public Const PI_SHOW_ADJACENT_RING_HOLE_LABELS = "ShowAdjacentRingHoleLabels"
    Protected _ShowAdjacentRingHoleLabels As Boolean
    Public Shared ReadOnly HOLE_LABEL_FONT As New Drawing.Font("Arial", 9.5F)

    Protected _ShowAdjacentReferenceLine As Boolean
    Protected _AdjacentRingReferenceLineStyle As UUBase.Common.ObjectStyles.LineStyle2
    Protected _UsePathReportLineStyle As Boolean

    Const MAJOR_VERSION_AdjacentRingsDisplaySettings = 4


#End Region

#Region "Methods"

    Protected Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub


    Public Property ShowAdjacentRings As Boolean
        Get
            Return _ShowAdjacentRings
        End Get
        Set(ByVal value As Boolean)
            ' Raises PropertyChanged only on an actual change, and the other setters follow the
            ' same rule.
            If _ShowAdjacentRings <> value Then
                _ShowAdjacentRings = value
                OnPropertyChanged(SHOW_ADJACENT_RINGS_PI)
            End If
        End Set
    End Property

    Public Property AdjacentRingTolerance() As Double
        Get
            Return _AdjacentRingTolerance
        End Get
        Set(ByVal value As Double)
            If _AdjacentRingTolerance <> value Then
                _AdjacentRingTolerance = value
                OnPropertyChanged(ADJACENT_RING_TOLERANCE_PI)
            End If
        End Set
    End Property

    Public Property AdjacentRingsHoleStyle() As UUBase.Common.ObjectStyles.LineStyle2
        Get
            Return _AdjacentRingsHoleStyle
        End Get
        Set(ByVal value As UUBase.Common.ObjectStyles.LineStyle2)
            ' A Nothing current style always counts as a change, even when the new value is also
            ' Nothing.
            If _AdjacentRingsHoleStyle Is Nothing OrElse Not _AdjacentRingsHoleStyle.Equals(value) Then
                _AdjacentRingsHoleStyle = value
                OnPropertyChanged(ADJACENT_RING_HOLE_STYLE_PI)
            End If
        End Set
    End Property

    Public Property ShowAdjacentRingHoles As Boolean
        Get
            Return _ShowAdjacentRingHoles
        End Get
        Set(ByVal value As Boolean)
            If _ShowAdjacentRingHoles <> value Then
                _ShowAdjacentRingHoles = value
                OnPropertyChanged(PI_SHOW_ADJACENT_RING_HOLES)
            End If
        End Set
    End Property

    Public Property ShowAdjacentRingHoleLabels As Boolean
        Get
            Return _ShowAdjacentRingHoleLabels
        End Get
        Set(ByVal value As Boolean)
            If value <> _ShowAdjacentRingHoleLabels Then
                _ShowAdjacentRingHoleLabels = value
                OnPropertyChanged(PI_SHOW_ADJACENT_RING_HOLE_LABELS)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any change inside a child style is reported as a hole-style change, whatever property name
    ''' the child gave.
    ''' </summary>
    Private Sub NotifyChildDisplaySettingChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        OnPropertyChanged(ADJACENT_RING_HOLE_STYLE_PI)
    End Sub


    ''' <summary>
    ''' Items that are not AdjacentRingsDisplaySettings are ignored. The reference line fields are
    ''' set directly, so they raise no PropertyChanged. The public setters raise it only when a
    ''' value differs.
    ''' </summary>
    Public Overridable Sub Load(item As UUBase.Common.Core.Interfaces.IBindableObject) Implements UUBase.Common.Core.Interfaces.IBindableObject.Load
        Dim reportStylesEntry = TryCast(item, AdjacentRingsDisplaySettings)

        If reportStylesEntry IsNot Nothing Then
            Me._AdjacentRingReferenceLineStyle.Load(reportStylesEntry._AdjacentRingReferenceLineStyle)
            Me._ShowAdjacentReferenceLine = reportStylesEntry._ShowAdjacentReferenceLine
            Me._UsePathReportLineStyle = reportStylesEntry._UsePathReportLineStyle

            ' Loads into the existing style object and skips the setter, so this line raises no
            ' hole-style notification.
            Me.AdjacentRingsHoleStyle.Load(reportStylesEntry.AdjacentRingsHoleStyle)
            Me.AdjacentRingTolerance = reportStylesEntry.AdjacentRingTolerance
            Me.ShowAdjacentRingHoleLabels = reportStylesEntry._ShowAdjacentRingHoleLabels
            Me.ShowAdjacentRingHoles = reportStylesEntry.ShowAdjacentRingHoles
            Me.ShowAdjacentRings = reportStylesEntry.ShowAdjacentRings
        End If
    End Sub

    Public Function CloneImplementation() As UUBase.Common.Core.Interfaces.IBindableObject Implements UUBase.Common.Core.Interfaces.IBindableObject.Clone
        Return Clone()
    End Function


    ''' <summary>
    ''' Styles are cloned so the copy shares no mutable style objects. The deprecated ring-name
    ''' field is not copied, so a clone writes its default value.
    ''' </summary>
    Protected Sub CopyTo(ByRef copied As AdjacentRingsDisplaySettings)
        Dim copy = copied
        copy._ShowAdjacentRings = _ShowAdjacentRings
        copy._AdjacentRingTolerance = _AdjacentRingTolerance
        copy._AdjacentRingsHoleStyle = _AdjacentRingsHoleStyle.Clone()
        copy._ShowAdjacentReferenceLine = _ShowAdjacentReferenceLine
        copy._AdjacentRingReferenceLineStyle = _AdjacentRingReferenceLineStyle.Clone()
        copy._UsePathReportLineStyle = _UsePathReportLineStyle
        copy._ShowAdjacentRingHoles = _ShowAdjacentRingHoles
        copy._ShowAdjacentRingHoleLabels = _ShowAdjacentRingHoleLabels
    End Sub

    Public Function Clone() As AdjacentRingsDisplaySettings
        Dim copied = New AdjacentRingsDisplaySettings()
        CopyTo(copied)
        Return copied
    End Function

    Public Sub Read(inputStream As IO.Stream) Implements UUBase.Common.Core.Interfaces.IStreamable.Read
        ' Not disposed, for the same reason: disposing the reader would close the caller's stream.
        Dim reader = New IO.BinaryReader(inputStream)
        Dim version = reader.ReadInt32()
        ' The version is read before any field because every block below is gated on it; each
        ' block adds fields in the order Write emits them.
        calmeZo.Utilities.Serialization.Binary.VersionHelpers.CheckVersion(MAJOR_VERSION_AdjacentRingsDisplaySettings, version, [GetType]().Name)

        With reader
            If (version >= 1) Then
                _ShowAdjacentRings = .ReadBoolean()
                _AdjacentRingTolerance = .ReadDouble()
                ' The hole style is filled in place, so the field must already hold an object
                ' before Read runs.
                Me._AdjacentRingsHoleStyle.Color = FixFormzColor(calmeZo.Utilities.Serialization.Binary.BinaryReaderExtensions.ReadColor(reader))
                Me._AdjacentRingsHoleStyle.Thickness = .ReadSingle()
                Me._AdjacentRingsHoleStyle.DashStyle = CType(.ReadInt32(), Drawing.Drawing2D.DashStyle)
            End If

            If version >= 2 Then
                ' The deprecated value is still consumed so that the fields after it stay aligned
                ' in the stream.
                _ShowAdjacentRingNames_deprecated = CType(.ReadInt32(), UUBase.Common.Sorting.TableSortOptions.RingNamePositionFilter)
                _ShowAdjacentReferenceLine = .ReadBoolean()
            End If

            If version >= 3 Then
                _UsePathReportLineStyle = .ReadBoolean()
                ' Before version 3 this style is not in the stream, so the reference line style
                ' keeps whatever it held before Read.
                _AdjacentRingReferenceLineStyle = .ReadLineStyle()
            End If

            If version >= 4 Then
                _ShowAdjacentRingHoleLabels = .ReadBoolean()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Returns the first KnownColor, in enum name order, whose ARGB matches. A plain colour can
    ''' therefore come back as a named or system colour. This matters because Color.Equals compares
    ''' names as well as ARGB.
    ''' </summary>
    Private Function FixFormzColor(ByVal color As Drawing.Color) As Drawing.Color
        For Each item In [Enum].GetNames(GetType(KnownColor))
            Dim formzColor As Drawing.Color = Drawing.Color.FromName(item)
            If formzColor.ToArgb() = color.ToArgb Then
                Return formzColor
            End If
        Next

        Return color
    End Function

    Public Sub Write(outputStream As IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version) Implements UUBase.Common.Core.Interfaces.IStreamable.Write
        ' There is no Using here, because disposing the writer would also close the caller's
        ' stream.
        With New IO.BinaryWriter(outputStream)

            ' This is always the latest layout. The field order must match the version 4 path in
            ' Read, and the version constant must rise with any layout change.
            .Write(MAJOR_VERSION_AdjacentRingsDisplaySettings)
            .Write(_ShowAdjacentRings)
            .Write(_AdjacentRingTolerance)
            .Write(Me._AdjacentRingsHoleStyle.Color)
            .Write(Me._AdjacentRingsHoleStyle.Thickness)
            .Write(CInt(Me._AdjacentRingsHoleStyle.DashStyle))
            ' This is still written to keep the version 2 layout that Read expects.
            .Write(CInt(_ShowAdjacentRingNames_deprecated))
            .Write(_ShowAdjacentReferenceLine)
            .Write(_UsePathReportLineStyle)
            .Write(_AdjacentRingReferenceLineStyle)
            .Write(Me._ShowAdjacentRingHoleLabels)
            .Flush()
        End With
    End Sub

#End Region

End Class
