Imports System.ComponentModel
Imports System.IO
Imports System.Text

Namespace Common.Names

    ''' <summary>
    ''' Names things in a sequence: Prefix, the index and Suffix. The index starts at StartIndex and
    ''' grows by Increment with each GetNextName; it is written as a number (padded with zeroes to
    ''' DigitsToPadTo digits when ShowLeadingZeroes) or, when not IsNumeric, as letters (1 = A,
    ''' 26 = Z, 27 = AA). With UseReverseOrder and a known Count, the sequence runs from its last
    ''' name back to its first; without a Count the callers reverse the order themselves.
    ''' </summary>
    Public Class SequentialNamingConvention
        Implements INotifyPropertyChanged

        ''' <summary>Where the naming of rings starts.</summary>
        Public Enum RingNamingOriginPosition
            Toe
            Collar
            Left
            Cartesian_Origin
        End Enum

        Private Const FormatVersion As Integer = 1

        Private _prefix As String = String.Empty
        Private _suffix As String = String.Empty
        Private _isNumeric As Boolean = True
        Private _startIndex As Integer = 1
        Private _increment As Integer = 1
        Private _useReverseOrder As Boolean
        Private _showLeadingZeroes As Boolean
        Private _digitsToPadTo As Integer = 2
        Private _ringNameOriginPosition As RingNamingOriginPosition
        Private _count As Integer
        ' How many names were given since the last reset, and the index of the first of them.
        Private _given As Integer
        Private _firstIndex As Integer = 1

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>Numbers from 1 up by 1, with no prefix or suffix.</summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <param name="count">How many names the sequence holds; needed by UseReverseOrder.</param>
        Public Sub New(prefix As String, suffix As String, isNumeric As Boolean, startIndex As Integer,
                       increment As Integer, useReverseOrder As Boolean,
                       ringNameOriginPosition As RingNamingOriginPosition, count As Integer)
            _prefix = If(prefix, String.Empty)
            _suffix = If(suffix, String.Empty)
            _isNumeric = isNumeric
            _startIndex = startIndex
            _increment = increment
            _useReverseOrder = useReverseOrder
            _ringNameOriginPosition = ringNameOriginPosition
            _count = count
            _firstIndex = startIndex
        End Sub

        ''' <summary>Reads a convention written by Write.</summary>
        Public Sub New(input As Stream)
            Using reader As New BinaryReader(input, Encoding.UTF8, True)
                reader.ReadInt32()
                _prefix = reader.ReadString()
                _suffix = reader.ReadString()
                _isNumeric = reader.ReadBoolean()
                _startIndex = reader.ReadInt32()
                _increment = reader.ReadInt32()
                _useReverseOrder = reader.ReadBoolean()
                _showLeadingZeroes = reader.ReadBoolean()
                _digitsToPadTo = reader.ReadInt32()
                _ringNameOriginPosition = CType(reader.ReadInt32(), RingNamingOriginPosition)
                _count = reader.ReadInt32()
            End Using
            _firstIndex = _startIndex
        End Sub

        ''' <summary>A convention with the settings of source, at the start of its sequence.</summary>
        Public Sub New(source As SequentialNamingConvention)
            Me.New(source.Prefix, source.Suffix, source.IsNumeric, source.StartIndex, source.Increment,
                   source.UseReverseOrder, source.RingNameOriginPosition, source._count)
            _showLeadingZeroes = source.ShowLeadingZeroes
            _digitsToPadTo = source.DigitsToPadTo
        End Sub

        Public Property Prefix As String
            Get
                Return _prefix
            End Get
            Set(value As String)
                SetValue(_prefix, If(value, String.Empty), NameOf(Prefix))
            End Set
        End Property

        Public Property Suffix As String
            Get
                Return _suffix
            End Get
            Set(value As String)
                SetValue(_suffix, If(value, String.Empty), NameOf(Suffix))
            End Set
        End Property

        Public Property IsNumeric As Boolean
            Get
                Return _isNumeric
            End Get
            Set(value As Boolean)
                SetValue(_isNumeric, value, NameOf(IsNumeric))
            End Set
        End Property

        ''' <summary>The index of the first name; setting it restarts the sequence there.</summary>
        Public Property StartIndex As Integer
            Get
                Return _startIndex
            End Get
            Set(value As Integer)
                If SetValue(_startIndex, value, NameOf(StartIndex)) Then Reset()
            End Set
        End Property

        Public Property Increment As Integer
            Get
                Return _increment
            End Get
            Set(value As Integer)
                SetValue(_increment, value, NameOf(Increment))
            End Set
        End Property

        Public Property UseReverseOrder As Boolean
            Get
                Return _useReverseOrder
            End Get
            Set(value As Boolean)
                SetValue(_useReverseOrder, value, NameOf(UseReverseOrder))
            End Set
        End Property

        Public Property ShowLeadingZeroes As Boolean
            Get
                Return _showLeadingZeroes
            End Get
            Set(value As Boolean)
                SetValue(_showLeadingZeroes, value, NameOf(ShowLeadingZeroes))
            End Set
        End Property

        Public Property DigitsToPadTo As Integer
            Get
                Return _digitsToPadTo
            End Get
            Set(value As Integer)
                SetValue(_digitsToPadTo, value, NameOf(DigitsToPadTo))
            End Set
        End Property

        Public Property RingNameOriginPosition As RingNamingOriginPosition
            Get
                Return _ringNameOriginPosition
            End Get
            Set(value As RingNamingOriginPosition)
                If SetValue(_ringNameOriginPosition, value, NameOf(RingNameOriginPosition)) Then
                    OnPropertyChanged(NameOf(RingNameOriginPositionIndex))
                End If
            End Set
        End Property

        ''' <summary>RingNameOriginPosition as the index of a list of its values.</summary>
        Public Property RingNameOriginPositionIndex As Integer
            Get
                Return CInt(_ringNameOriginPosition)
            End Get
            Set(value As Integer)
                RingNameOriginPosition = CType(value, RingNamingOriginPosition)
            End Set
        End Property

        ''' <summary>Restarts the sequence at StartIndex.</summary>
        Public Sub Reset()
            Reset(_startIndex)
        End Sub

        ''' <summary>Restarts the sequence at the given index.</summary>
        Public Sub Reset(firstIndex As Integer)
            _firstIndex = firstIndex
            _given = 0
        End Sub

        ''' <summary>The next name of the sequence.</summary>
        Public Function GetNextName() As String
            Dim position = If(_useReverseOrder AndAlso _count > 0, _count - 1 - _given, _given)
            _given += 1
            Return Prefix & FormatIndex(_firstIndex + position * _increment) & Suffix
        End Function

        Protected Function FormatIndex(index As Integer) As String
            If Not _isNumeric Then Return ToLetters(index)
            If _showLeadingZeroes AndAlso _digitsToPadTo > 0 Then
                Return If(index < 0, "-" & (-index).ToString().PadLeft(_digitsToPadTo, "0"c), index.ToString().PadLeft(_digitsToPadTo, "0"c))
            End If
            Return index.ToString()
        End Function

        ''' <summary>1 = A ... 26 = Z, 27 = AA; an index below 1 has no letters.</summary>
        Private Shared Function ToLetters(index As Integer) As String
            Dim letters As New StringBuilder()
            Dim rest = index
            While rest > 0
                rest -= 1
                letters.Insert(0, ChrW(AscW("A"c) + rest Mod 26))
                rest \= 26
            End While
            Return letters.ToString()
        End Function

        ''' <summary>A convention with the same settings, at the start of its sequence.</summary>
        Public Function Clone() As SequentialNamingConvention
            Return New SequentialNamingConvention(Me)
        End Function

        ''' <summary>Writes the settings for the constructor that reads a stream.</summary>
        ''' <param name="saveAsReleaseVersion">The release whose file is written; every release reads this layout.</param>
        Public Sub Write(outputStream As Stream, saveAsReleaseVersion As [Enum])
            Using writer As New BinaryWriter(outputStream, Encoding.UTF8, True)
                writer.Write(FormatVersion)
                writer.Write(_prefix)
                writer.Write(_suffix)
                writer.Write(_isNumeric)
                writer.Write(_startIndex)
                writer.Write(_increment)
                writer.Write(_useReverseOrder)
                writer.Write(_showLeadingZeroes)
                writer.Write(_digitsToPadTo)
                writer.Write(CInt(_ringNameOriginPosition))
                writer.Write(_count)
            End Using
        End Sub

        ''' <summary>True when other is a convention with the same settings.</summary>
        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other = TryCast(obj, SequentialNamingConvention)
            If other Is Nothing Then Return False
            Return _prefix = other._prefix AndAlso _suffix = other._suffix AndAlso _isNumeric = other._isNumeric AndAlso
                _startIndex = other._startIndex AndAlso _increment = other._increment AndAlso
                _useReverseOrder = other._useReverseOrder AndAlso _showLeadingZeroes = other._showLeadingZeroes AndAlso
                _digitsToPadTo = other._digitsToPadTo AndAlso _ringNameOriginPosition = other._ringNameOriginPosition AndAlso
                _count = other._count
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return (_prefix & ChrW(0) & _suffix).GetHashCode() Xor _startIndex Xor (_increment << 8)
        End Function

        Protected Sub OnPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Function SetValue(Of TValue)(ByRef field As TValue, value As TValue, propertyName As String) As Boolean
            If Object.Equals(field, value) Then Return False
            field = value
            OnPropertyChanged(propertyName)
            Return True
        End Function

    End Class

End Namespace
