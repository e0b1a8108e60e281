' Holds the light-table display settings: whether holes are shown, how many rings ahead and behind
' to draw, plus separate counts and line styles for charges. Every setter raises PropertyChanged
' only when the stored value actually changes, so listeners such as bound views refresh once per
' real change. Write and Read share one binary layout: a version Int32 first, then the fields in a
' fixed order. Clone reuses that layout to copy an instance by writing it to memory and reading it
' back. Colors read from a stream pass through FromRGB, so a value matching a known color comes
' back as that named color.
Imports System.ComponentModel
Imports System.IO
Imports calmeZo.Utilities.Serialization.Binary
Imports UUBase.Common.ObjectStyles
Imports Base = calmeZo.Aegis.Base
Imports UUColor = System.Drawing.Color

Public Class LightTableSettings
    Implements INotifyPropertyChanged
    Implements UUBase.Common.Core.Interfaces.IStreamable
    Implements ICloneable

    ''' <summary>
    ''' Each PI_ constant is the exact property name sent with PropertyChanged for its property, so
    ''' listeners can compare the event's PropertyName against these constants.
    ''' </summary>
    Public Const PI_SHOWLIGHTTABLEHOLES As String = "ShowLightTableHoles"
    Private mShowLightTableHoles As Boolean
    Public Const PI_LIGHTTABLERINGSAHEAD As String = "LightTableRingsAhead"
    Private mLightTableRingsAhead As Integer
    Public Const PI_LIGHTTABLERINGSAHEADLINESTYLE As String = "LightTableRingsAheadLineStyle"
    Private mLightTableRingsAheadLineStyle As UUBase.Common.ObjectStyles.LineStyle2
    Public Const PI_LIGHTTABLERINGSBEHIND As String = "LightTableRingsBehind"
    Private mLightTableRingsBehind As Integer
    Public Const PI_LIGHTTABLERINGSBEHINDLINESTYLE As String = "LightTableRingsBehindLineStyle"
    Private mLightTableRingsBehindLineStyle As UUBase.Common.ObjectStyles.LineStyle2
    Public Const PI_LIGHTTABLERINGSAHEAD_CHARGES As String = "LightTableRingsAheadForCharges"
    Private mLightTableRingsAheadForCharges As Integer
    Public Const PI_LIGHTTABLERINGSAHEAD_CHARGES_LINESTYLE As String = "LightTableRingsAheadChargesLineStyle"
    Private mLightTableRingsAheadChargesLineStyle As UUBase.Common.ObjectStyles.LineStyle2
    Public Const PI_LIGHTTABLERINGSBEHIND_FOR_CHARGES As String = "LightTableRingsBehindForCharges"
    Private mLightTableRingsBehindForCharges As Integer
    Public Const PI_LIGHTTABLERINGSBEHIND_CHARGES_LINESTYLE As String = "LightTableRingsBehindChargesLineStyle"
    Private mLightTableRingsBehindChargesLineStyle As UUBase.Common.ObjectStyles.LineStyle2

    ''' <summary>
    ''' Version number written at the head of every stream, and the highest layout Read knows:
    ''' version 1 streams carry the base fields, version 2 adds the charge fields.
    ''' </summary>
    Private Const CURRENT_VERSION As Integer = 2

    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Raised synchronously on the caller's thread, so handlers run before the setter returns.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Property ShowLightTableHoles() As Boolean
        Get
            Return mShowLightTableHoles
        End Get
        Set(ByVal value As Boolean)
            ' Value-type setters compare first, so assigning 3 when the count is already 3 raises
            ' nothing, while changing it from 3 to 4 raises one event.
            If Not mShowLightTableHoles = value Then
                mShowLightTableHoles = value
                OnPropertyChanged(PI_SHOWLIGHTTABLEHOLES)
            End If
        End Set
    End Property

    Public Property LightTableRingsAhead As Integer
        Get
            Return mLightTableRingsAhead
        End Get
        Set(value As Integer)
            If mLightTableRingsAhead <> value Then
                mLightTableRingsAhead = value
                OnPropertyChanged(PI_LIGHTTABLERINGSAHEAD)
            End If
        End Set
    End Property

    Public Property LightTableRingsAheadLineStyle As LineStyle2
        Get
            Return mLightTableRingsAheadLineStyle
        End Get
        Set(value As LineStyle2)
            ' Style setters return early only when a current style exists and its Equals accepts
            ' the new value; assigning Nothing while the field is already Nothing therefore still
            ' raises the event each time.
            If Not mLightTableRingsAheadLineStyle Is Nothing AndAlso mLightTableRingsAheadLineStyle.Equals(value) Then Return
            mLightTableRingsAheadLineStyle = value
            OnPropertyChanged(PI_LIGHTTABLERINGSAHEADLINESTYLE)
        End Set
    End Property

    Public Property LightTableRingsBehind As Integer
        Get
            Return mLightTableRingsBehind
        End Get
        Set(value As Integer)
            If Not mLightTableRingsBehind = value Then
                mLightTableRingsBehind = value
                OnPropertyChanged(PI_LIGHTTABLERINGSBEHIND)
            End If
        End Set
    End Property

    Public Property LightTableRingsBehindLineStyle As LineStyle2
        Get
            Return mLightTableRingsBehindLineStyle
        End Get
        Set(value As LineStyle2)
            If Not mLightTableRingsBehindLineStyle Is Nothing AndAlso mLightTableRingsBehindLineStyle.Equals(value) Then Return
            mLightTableRingsBehindLineStyle = value
            OnPropertyChanged(PI_LIGHTTABLERINGSBEHINDLINESTYLE)
        End Set
    End Property


    Public Property LightTableRingsAheadForCharges As Integer
        Get
            Return mLightTableRingsAheadForCharges
        End Get
        Set(value As Integer)
            If mLightTableRingsAheadForCharges <> value Then
                mLightTableRingsAheadForCharges = value
                OnPropertyChanged(PI_LIGHTTABLERINGSAHEAD_CHARGES)
            End If
        End Set
    End Property


    Public Property LightTableRingsAheadChargesLineStyle As LineStyle2
        Get
            Return mLightTableRingsAheadChargesLineStyle
        End Get
        Set(value As LineStyle2)
            If Not mLightTableRingsAheadChargesLineStyle Is Nothing AndAlso mLightTableRingsAheadChargesLineStyle.Equals(value) Then Return
            mLightTableRingsAheadChargesLineStyle = value
            OnPropertyChanged(PI_LIGHTTABLERINGSAHEAD_CHARGES_LINESTYLE)
        End Set
    End Property

    Public Property LightTableRingsBehindForCharges As Integer
        Get
            Return mLightTableRingsBehindForCharges
        End Get
        Set(value As Integer)
            If Not mLightTableRingsBehindForCharges = value Then
                mLightTableRingsBehindForCharges = value
                OnPropertyChanged(PI_LIGHTTABLERINGSBEHIND_FOR_CHARGES)
            End If
        End Set
    End Property

    Public Property LightTableRingsBehindChargesLineStyle As LineStyle2
        Get
            Return mLightTableRingsBehindChargesLineStyle
        End Get
        Set(value As LineStyle2)
            ' Same rule as the other style setters, written as a negated condition instead of an
            ' early Return.
            If Not (mLightTableRingsBehindChargesLineStyle IsNot Nothing AndAlso mLightTableRingsBehindChargesLineStyle.Equals(value)) Then
                mLightTableRingsBehindChargesLineStyle = value
                OnPropertyChanged(PI_LIGHTTABLERINGSBEHIND_CHARGES_LINESTYLE)
            End If
        End Set
    End Property
#Region "ICloneable"

    ''' <summary>
    ''' Satisfies ICloneable by forwarding to the typed Clone, so both entry points produce the same
    ''' copy.
    ''' </summary>
    Public Function CloneImplementation() As Object Implements System.ICloneable.Clone
        Return Clone()
    End Function

    ''' <summary>
    ''' Deep copy by serialization round trip; the copy gets its own LineStyle2 objects built by
    ''' Read, so editing a style on the copy leaves the original untouched.
    ''' </summary>
    Public Function Clone() As LightTableSettings
        Dim ms As MemoryStream = New MemoryStream()
        Write(ms, Base.Version.MostRecent)
        ' Write leaves the position at the end of the stream; rewinding is required or the reading
        ' constructor would start at the end and find no data.
        ms.Seek(0, SeekOrigin.Begin)
        Return New LightTableSettings(ms)
    End Function

    ''' <summary>
    ''' Leaves both counts at 0, the flag False and all four line styles Nothing.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Builds an instance entirely from stream contents; fields the stream's version lacks keep
    ''' their default values.
    ''' </summary>
    Public Sub New(inputStream As Stream)
        Read(inputStream)
    End Sub

#End Region

#Region "IStreamable"

    Public Sub Read(ByVal inputStream As System.IO.Stream) Implements UUBase.Common.Core.Interfaces.IStreamable.Read
        Dim lBinaryReader = New BinaryReader(inputStream)
        ' The version header must be read before any field, since it decides which blocks follow.
        Dim lVersion = lBinaryReader.ReadInt32()
        VersionHelpers.CheckVersion(CURRENT_VERSION, lVersion, Me.GetType().Name)

        With lBinaryReader
            ' Version 1 block: the flag, then for rings ahead and then rings behind, a count
            ' followed by color, thickness and dash style as an Int32.
            If lVersion >= 1 Then
                mShowLightTableHoles = .ReadBoolean
                mLightTableRingsAhead = .ReadInt32()
                ' A new style, as for the rings behind: a settings object made by New() has none.
                mLightTableRingsAheadLineStyle = New LineStyle2()
                ' The color passes through FromRGB, so a stored ARGB equal to a known color's
                ' comes back as that named color.
                mLightTableRingsAheadLineStyle.Color = FromRGB(.ReadColor())
                mLightTableRingsAheadLineStyle.Thickness = .ReadSingle()
                mLightTableRingsAheadLineStyle.DashStyle = CType(.ReadInt32(), System.Drawing.Drawing2D.DashStyle)
                mLightTableRingsBehind = .ReadInt32()
                mLightTableRingsBehindLineStyle = New LineStyle2()
                mLightTableRingsBehindLineStyle.Color = FromRGB(.ReadColor())
                mLightTableRingsBehindLineStyle.Thickness = .ReadSingle()
                mLightTableRingsBehindLineStyle.DashStyle = CType(.ReadInt32(), System.Drawing.Drawing2D.DashStyle)
            End If
            ' Version 2 block: for charges ahead and then behind, a count followed by a Boolean
            ' that says whether a full style follows; when it is False the style field stays as it
            ' was, Nothing for an instance from the stream constructor.
            If lVersion >= CURRENT_VERSION Then
                mLightTableRingsAheadForCharges = .ReadInt32()
                If .ReadBoolean Then
                    mLightTableRingsAheadChargesLineStyle = New LineStyle2()
                    mLightTableRingsAheadChargesLineStyle.Color = FromRGB(.ReadColor())
                    mLightTableRingsAheadChargesLineStyle.Thickness = .ReadSingle()
                    mLightTableRingsAheadChargesLineStyle.DashStyle = CType(.ReadInt32(), System.Drawing.Drawing2D.DashStyle)
                End If
                mLightTableRingsBehindForCharges = .ReadInt32()
                If .ReadBoolean Then
                    mLightTableRingsBehindChargesLineStyle = New LineStyle2()
                    mLightTableRingsBehindChargesLineStyle.Color = FromRGB(.ReadColor())
                    mLightTableRingsBehindChargesLineStyle.Thickness = .ReadSingle()
                    mLightTableRingsBehindChargesLineStyle.DashStyle = CType(.ReadInt32(), System.Drawing.Drawing2D.DashStyle)
                End If
            End If
        End With
    End Sub

    Public Sub Write(ByVal outputStream As System.IO.Stream, ByVal saveAsReleaseVersion As Base.Version) Implements UUBase.Common.Core.Interfaces.IStreamable.Write
        Dim lBinaryWriter As System.IO.BinaryWriter = New System.IO.BinaryWriter(outputStream)
        ' Always writes CURRENT_VERSION, so the stream always holds both the version 1 and version
        ' 2 blocks that Read then consumes. With both charge styles Nothing the layout is: Int32
        ' 2, Boolean, Int32, color, Single, Int32, Int32, color, Single, Int32, Int32, False,
        ' Int32, False.
        lBinaryWriter.Write(CURRENT_VERSION)
        With lBinaryWriter
            .Write(mShowLightTableHoles)
            .Write(mLightTableRingsAhead)
            ' The ahead and behind styles are written without a presence flag, which is why Read
            ' creates them unconditionally.
            .Write(mLightTableRingsAheadLineStyle.Color)
            .Write(mLightTableRingsAheadLineStyle.Thickness)
            .Write(CInt(mLightTableRingsAheadLineStyle.DashStyle))
            .Write(mLightTableRingsBehind)
            .Write(mLightTableRingsBehindLineStyle.Color)
            .Write(mLightTableRingsBehindLineStyle.Thickness)
            .Write(CInt(mLightTableRingsBehindLineStyle.DashStyle))
            .Write(mLightTableRingsAheadForCharges)
            ' Presence flag for the optional charge style; Read uses it to decide whether color,
            ' thickness and dash style follow.
            .Write(Not mLightTableRingsAheadChargesLineStyle Is Nothing)
            If Not mLightTableRingsAheadChargesLineStyle Is Nothing Then
                .Write(mLightTableRingsAheadChargesLineStyle.Color)
                .Write(mLightTableRingsAheadChargesLineStyle.Thickness)
                .Write(CInt(mLightTableRingsAheadChargesLineStyle.DashStyle))
            End If
            .Write(mLightTableRingsBehindForCharges)
            .Write(Not mLightTableRingsBehindChargesLineStyle Is Nothing)
            If Not mLightTableRingsBehindChargesLineStyle Is Nothing Then
                .Write(mLightTableRingsBehindChargesLineStyle.Color)
                .Write(mLightTableRingsBehindChargesLineStyle.Thickness)
                .Write(CInt(mLightTableRingsBehindChargesLineStyle.DashStyle))
            End If
            ' Flushes the writer so all bytes reach the stream before a caller such as Clone
            ' rewinds and reads it.
            .Flush()
        End With
    End Sub

#End Region

    ''' <summary>
    ''' Maps a color to the first KnownColor whose ARGB value matches, or returns it unchanged.
    ''' </summary>
    Private Function FromRGB(ByVal color As UUColor) As System.Drawing.Color
        ' Names are walked in enum order, and the first match wins; Aqua and Cyan share the same
        ' ARGB value, so a stored cyan comes back named Aqua, which appears first.
        For Each knownColor In [Enum].GetNames(GetType(KnownColor))
            Dim enumColor As UUColor = System.Drawing.Color.FromName(knownColor)
            If enumColor.ToArgb() = color.ToArgb() Then
                Return enumColor
            End If
        Next

        ' No known color matched, so the plain ARGB color is kept as read.
        Return color
    End Function

End Class
