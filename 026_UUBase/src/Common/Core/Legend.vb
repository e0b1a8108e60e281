Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.IO

Namespace Common.Core

    ''' <summary>
    ''' A legend of value classes: each entry a range of values with the line and fill it is drawn
    ''' in (block model slices, grades). Legends are kept in their own files.
    ''' </summary>
    <Serializable>
    Public Class Legend

        ''' <summary>
        ''' Written first in every stream. Read rejects any version below 1 or above this one.
        ''' </summary>
        Private Const StreamVersion As Integer = 1

        ''' <summary>One class of a legend: values from LowerBound up to (not including) UpperBound.</summary>
        <Serializable>
        Public Class LegendEntry
            Implements INotifyPropertyChanged

            ''' <summary>
            ''' These are the property names that the setters report through PropertyChanged;
            ''' DashStyle reports "DashStyle".
            ''' </summary>
            Public Const JSON_DESCRIPTION As String = "Description"
            Public Const JSON_LOWER_BOUND As String = "LowerBound"
            Public Const JSON_UPPER_BOUND As String = "UpperBound"
            Public Const JSON_LINE_COLOR As String = "LineColor"
            Public Const JSON_FILL_COLOR As String = "FillColor"
            Public Const JSON_LINE_WIDTH As String = "LineWidth"
            Public Const JSON_LINE_STYLE As String = "DashStyle"

            Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

            ''' <summary>
            ''' A new entry draws in black over light gray, at width 1 and solid. Both bounds start
            ''' at 0, so it holds no value until UpperBound is raised.
            ''' </summary>
            Private _description As String = String.Empty
            Private _lowerBound, _upperBound As Double
            Private _lineColor As Color = Color.Black
            Private _fillColor As Color = Color.LightGray
            Private _lineWidth As Single = 1
            Private _dashStyle As DashStyle = DashStyle.Solid

            Private Sub Changed(name As String)
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
            End Sub

            Public Property Description As String
                Get
                    Return _description
                End Get
                Set(value As String)
                    ' Nothing is stored as empty text, so Write always has a string to write.
                    _description = If(value, String.Empty)
                    Changed(JSON_DESCRIPTION)
                End Set
            End Property

            Public Property LowerBound As Double
                Get
                    Return _lowerBound
                End Get
                Set(value As Double)
                    ' Every set raises PropertyChanged, even when the value is unchanged. No
                    ' setter checks the bounds against each other.
                    _lowerBound = value
                    Changed(JSON_LOWER_BOUND)
                End Set
            End Property

            Public Property UpperBound As Double
                Get
                    Return _upperBound
                End Get
                Set(value As Double)
                    _upperBound = value
                    Changed(JSON_UPPER_BOUND)
                End Set
            End Property

            Public Property LineColor As Color
                Get
                    Return _lineColor
                End Get
                Set(value As Color)
                    _lineColor = value
                    Changed(JSON_LINE_COLOR)
                End Set
            End Property

            Public Property FillColor As Color
                Get
                    Return _fillColor
                End Get
                Set(value As Color)
                    _fillColor = value
                    Changed(JSON_FILL_COLOR)
                End Set
            End Property

            Public Property LineWidth As Single
                Get
                    Return _lineWidth
                End Get
                Set(value As Single)
                    _lineWidth = value
                    Changed(JSON_LINE_WIDTH)
                End Set
            End Property

            Public Property DashStyle As DashStyle
                Get
                    Return _dashStyle
                End Get
                Set(value As DashStyle)
                    _dashStyle = value
                    Changed(JSON_LINE_STYLE)
                End Set
            End Property

            ''' <summary>True when the value falls in the entry's range.</summary>
            Public Function Contains(value As Double) As Boolean
                ' The range is half-open. With entries 0–1 and 1–2, the value 1 falls in the
                ' second. A value equal to the last entry's UpperBound falls in none.
                Return value >= _lowerBound AndAlso value < _upperBound
            End Function

            Public Function Clone() As LegendEntry
                ' MemberwiseClone copies the colours, width, style and bounds as values. It also
                ' copies the PropertyChanged delegate field, so the original's handlers are
                ' attached to the copy as well.
                Return DirectCast(MemberwiseClone(), LegendEntry)
            End Function

        End Class

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Fills the legend from the stream. An unknown version throws InvalidDataException.
        ''' </summary>
        Public Sub New(inputStream As Stream)
            Read(inputStream)
        End Sub

        Public Property Id As String = String.Empty
        Public Property Description As String = String.Empty
        Public Property Visible As Boolean = True
        ''' <summary>
        ''' A BindingList, so views bound to it see entries as they are added and removed.
        ''' </summary>
        Public ReadOnly Property Entries As New BindingList(Of LegendEntry)
        ''' <summary>
        ''' The images are neither kept by binary serialization nor written by Write.
        ''' </summary>
        <NonSerialized> Private _thumbnail As Image
        <NonSerialized> Private _largePreview As Image

        Public Property Thumbnail As Image
            Get
                Return _thumbnail
            End Get
            Set(value As Image)
                _thumbnail = value
            End Set
        End Property

        Public Property LargePreview As Image
            Get
                Return _largePreview
            End Get
            Set(value As Image)
                _largePreview = value
            End Set
        End Property

        ''' <summary>Adds an entry that starts where the last one ends, as wide as the last one.</summary>
        Public Function add() As LegendEntry
            Dim entry As New LegendEntry()
            If Entries.Count > 0 Then
                Dim last = Entries(Entries.Count - 1)
                entry.LowerBound = last.UpperBound
                entry.UpperBound = last.UpperBound + System.Math.Max(last.UpperBound - last.LowerBound, 1.0)
            Else
                entry.UpperBound = 1.0
            End If
            Entries.Add(entry)
            Return entry
        End Function

        Public Sub remove(entries As IEnumerable(Of LegendEntry))
            ' The argument is copied to a list first, so passing Entries itself does not change
            ' the collection while it is being enumerated.
            For Each e In entries.ToList()
                Me.Entries.Remove(e)
            Next
        End Sub

        ''' <summary>The entry whose range holds the value, Nothing when none does.</summary>
        Public Function EntryOf(value As Double) As LegendEntry
            ' Returns the first match in list order, so where ranges overlap the earlier entry
            ' wins.
            Return Entries.FirstOrDefault(Function(e) e.Contains(value))
        End Function

        Public Function Clone() As Legend
            ' Entries are cloned one by one, but the copy shares the same thumbnail and preview
            ' images.
            Dim copy As New Legend() With {.Id = Id, .Description = Description, .Visible = Visible, .Thumbnail = Thumbnail, .LargePreview = LargePreview}
            For Each e In Entries
                copy.Entries.Add(e.Clone())
            Next
            Return copy
        End Function

        Public Sub Write(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
            Dim writer As New BinaryWriter(outputStream)
            ' Layout: version, Id, Description, Visible, entry count, then seven fields for each
            ' entry in a fixed order. Read must take them in exactly this order.
            writer.Write(StreamVersion)
            writer.Write(If(Id, String.Empty))
            writer.Write(If(Description, String.Empty))
            writer.Write(Visible)
            writer.Write(Entries.Count)
            For Each e In Entries
                writer.Write(e.Description)
                writer.Write(e.LowerBound)
                writer.Write(e.UpperBound)
                ' Colours are stored as ARGB integers and the dash style as its integer value.
                writer.Write(e.LineColor.ToArgb())
                writer.Write(e.FillColor.ToArgb())
                writer.Write(e.LineWidth)
                writer.Write(CInt(e.DashStyle))
            Next
            ' The writer is flushed, not disposed, so the caller's stream stays open.
            writer.Flush()
        End Sub

        Public Sub Read(inputStream As Stream)
            Dim reader As New BinaryReader(inputStream)
            Dim version = reader.ReadInt32()
            If version < 1 OrElse version > StreamVersion Then Throw New InvalidDataException(String.Format("Legend version {0} cannot be read.", version))
            Id = reader.ReadString()
            Description = reader.ReadString()
            Visible = reader.ReadBoolean()
            ' Existing entries are dropped before the stored ones are added.
            Entries.Clear()
            ' The count is read once, as the loop bound. Zero or a negative count reads no
            ' entries.
            For i = 1 To reader.ReadInt32()
                ' The initializer's members are evaluated in the order written, which matches the
                ' field order that Write uses.
                Entries.Add(New LegendEntry() With {.Description = reader.ReadString(), .LowerBound = reader.ReadDouble(), .UpperBound = reader.ReadDouble(),
                    .LineColor = Color.FromArgb(reader.ReadInt32()), .FillColor = Color.FromArgb(reader.ReadInt32()), .LineWidth = reader.ReadSingle(),
                    .DashStyle = CType(reader.ReadInt32(), DashStyle)})
            Next
        End Sub

        Public Overrides Function ToString() As String
            Return Id
        End Function

    End Class

End Namespace
