Imports System.ComponentModel
Imports System.IO
Imports calmeZo.Utilities.Serialization.Binary
Imports UUBase.Common.ObjectStyles

''' <summary>
''' The planned-hole overlay drawn over surveyed holes: whether it is shown and its line style.
''' Saved by <see cref="Write"/> as a version number, the flag and the style's colour,
''' thickness and dash style.
''' </summary>
Public Class HoleOverlaySettings
    Implements INotifyPropertyChanged
    Implements UUBase.Common.Core.Interfaces.IStreamable
    Implements ICloneable

    Private Const CURRENT_VERSION As Integer = 1

    Public Const PI_SHOW_HOLE_OVERLAY As String = NameOf(ShowHoleOverlay)
    Public Const PI_OVERLAY_LINE_STYLE As String = NameOf(OverlayLineStyle)

    Private _showHoleOverlay As Boolean
    Private _overlayLineStyle As LineStyle2

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>The overlay hidden, drawn when shown as a grey dashed line of thickness 1.</summary>
    Public Sub New()
        _overlayLineStyle = New LineStyle2(Drawing.Color.Gray, 1.0!, Drawing.Drawing2D.DashStyle.Dash)
    End Sub

    ''' <summary>Settings read from a stream written by <see cref="Write"/>.</summary>
    Public Sub New(inputStream As Stream)
        Me.New()
        Read(inputStream)
    End Sub

    Protected Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>Whether the planned holes are drawn over the surveyed ones.</summary>
    Public Property ShowHoleOverlay As Boolean
        Get
            Return _showHoleOverlay
        End Get
        Set(value As Boolean)
            If _showHoleOverlay = value Then Return
            _showHoleOverlay = value
            OnPropertyChanged(PI_SHOW_HOLE_OVERLAY)
        End Set
    End Property

    ''' <summary>
    ''' The planned holes' line style; a change inside the style is reported as a change of this
    ''' property.
    ''' </summary>
    Public Property OverlayLineStyle As LineStyle2
        Get
            Return _overlayLineStyle
        End Get
        Set(value As LineStyle2)
            If _overlayLineStyle Is value Then Return
            If _overlayLineStyle IsNot Nothing Then RemoveHandler _overlayLineStyle.PropertyChanged, AddressOf OverlayLineStyle_PropertyChanged
            _overlayLineStyle = value
            If _overlayLineStyle IsNot Nothing Then AddHandler _overlayLineStyle.PropertyChanged, AddressOf OverlayLineStyle_PropertyChanged
            OnPropertyChanged(PI_OVERLAY_LINE_STYLE)
        End Set
    End Property

    Private Sub OverlayLineStyle_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        OnPropertyChanged(PI_OVERLAY_LINE_STYLE)
    End Sub

    Public Sub Read(inputStream As Stream) Implements UUBase.Common.Core.Interfaces.IStreamable.Read
        ' Not disposed: disposing the reader would close the caller's stream.
        Dim reader As New BinaryReader(inputStream)
        Dim version = reader.ReadInt32()
        VersionHelpers.CheckVersion(CURRENT_VERSION, version, Me.GetType().Name)
        _showHoleOverlay = reader.ReadBoolean()
        Dim style As New LineStyle2()
        style.Color = reader.ReadColor()
        style.Thickness = reader.ReadSingle()
        style.DashStyle = CType(reader.ReadInt32(), Drawing.Drawing2D.DashStyle)
        OverlayLineStyle = style
    End Sub

    Public Sub Write(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version) Implements UUBase.Common.Core.Interfaces.IStreamable.Write
        ' Not disposed: disposing the writer would close the caller's stream.
        Dim writer As New BinaryWriter(outputStream)
        Dim style = If(_overlayLineStyle, New LineStyle2())
        writer.Write(CURRENT_VERSION)
        writer.Write(_showHoleOverlay)
        writer.Write(style.Color)
        writer.Write(style.Thickness)
        writer.Write(CInt(style.DashStyle))
        writer.Flush()
    End Sub

    ''' <summary>A copy with its own line style.</summary>
    Public Function Clone() As HoleOverlaySettings
        Dim copy As New HoleOverlaySettings()
        copy._showHoleOverlay = _showHoleOverlay
        copy.OverlayLineStyle = If(_overlayLineStyle Is Nothing, Nothing, _overlayLineStyle.Clone())
        Return copy
    End Function

    Private Function CloneObject() As Object Implements ICloneable.Clone
        Return Clone()
    End Function
End Class
