Imports System.ComponentModel
Imports System.IO

Namespace Common.Core

    ''' <summary>One delay of a pyrotechnic detonator series: its number and its nominal time (s).</summary>
    <Serializable>
    Public Class DetonatorDelay
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Raised by both setters below on every assignment, with the property's name, so bound
        ''' grids refresh the edited cell.
        ''' </summary>
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        ''' <summary>
        ''' The delay number is held as a Double. Detonator.GetDelayFromDelayNumber and
        ''' DelayNumberExists match it by exact equality.
        ''' </summary>
        Private _delayNumber As Double
        ''' <summary>
        ''' Nominal firing time in seconds. DelayTime turns it into milliseconds, and
        ''' Detonator.GetDelayNumberFromDelayTime matches it within 0.0000005 s.
        ''' </summary>
        Private _delay As Double

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Sets the fields directly, so building a delay raises no PropertyChanged.
        ''' Detonator.ReadFields builds each delay it reads this way, with the number before the
        ''' time.
        ''' </summary>
        Public Sub New(delayNumber As Double, delay As Double)
            _delayNumber = delayNumber
            _delay = delay
        End Sub

        Public Property DelayNumber As Double
            Get
                Return _delayNumber
            End Get
            Set(value As Double)
                _delayNumber = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(DelayNumber)))
            End Set
        End Property

        Public Property Delay As Double
            Get
                Return _delay
            End Get
            Set(value As Double)
                _delay = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(Delay)))
            End Set
        End Property

        ''' <summary>The nominal time in whole milliseconds.</summary>
        Public ReadOnly Property DelayTime As Integer
            Get
                ' Scales seconds to milliseconds and rounds to the nearest whole one. For example,
                ' 0.1 s gives 100 and 0.0251 s gives 25. A NaN or out-of-range delay makes CInt
                ' throw an OverflowException.
                Return CInt(System.Math.Round(_delay * 1000))
            End Get
        End Property

    End Class

    ''' <summary>A leg (lead wire or shock tube) length a detonator is made in, with its colour.</summary>
    <Serializable>
    Public Class DetonatorLegLength
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Raised by both setters on every assignment, named with NameOf so it matches the bound
        ''' property.
        ''' </summary>
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        ''' <summary>
        ''' Leg length in metres. Detonator.GetLegLengthColor matches it within 0.0000005 m, and
        ''' GetLegLength compares it against the distance plus slack.
        ''' </summary>
        Private _legLength As Double
        ''' <summary>
        ''' Yellow until a colour is given. The two-argument constructor and the Color setter
        ''' replace it.
        ''' </summary>
        Private _color As Color = Color.Yellow

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Detonator.ReadFields calls this with the length read before the colour. The fields are
        ''' set directly, so no PropertyChanged is raised.
        ''' </summary>
        Public Sub New(legLength As Double, color As Color)
            _legLength = legLength
            _color = color
        End Sub

        Public Property LegLength As Double
            Get
                Return _legLength
            End Get
            Set(value As Double)
                _legLength = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(LegLength)))
            End Set
        End Property

        Public Property Color As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                _color = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(Color)))
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A detonator product of the database: electronic (any delay up to its maximum) or pyrotechnic
    ''' (a series of numbered delays), with its scatter, the leg lengths it is made in and its colours.
    ''' Times in seconds, lengths in metres.
    ''' </summary>
    <Serializable>
    Public Class Detonator
        Inherits CoreEntity

        ''' <summary>
        ''' Each constant equals the name of the property whose setter passes it to SetField, so
        ''' notifications name the real property.
        ''' </summary>
        Public Const PI_NAME As String = "Name"
        Public Const PI_COMMENTS As String = "Comments"
        Public Const PI_DELAY_SCATTER As String = "DelayScatter"
        Public Const PI_ELECTRONIC_MAX_DELAY As String = "ElectronicMaxDelay"
        Public Const PI_SLACK_LOAD_CORRECTION As String = "SlackLoadCorrection"
        Public Const PI_IS_PYROTECHNIC As String = "IsPyrotechnic"
        Public Const PI_DETONATORCOLOR As String = "DetonatorDisplayColor"
        Public Const PI_DETONATORCOLOR_DESCRIPTION As String = "PhysicalDetonatorColorDescription"
        Public Const PI_MANUFACTURER_NAME As String = "ManufacturerName"
        Public Const PI_MINING_METHOD As String = "MiningMethod"

        ''' <summary>
        ''' Every string field starts empty, and each setter maps Nothing to empty. WriteFields
        ''' therefore always has a string to write for each of the five.
        ''' </summary>
        Private _name As String = String.Empty
        Private _comments As String = String.Empty
        Private _manufacturerName As String = String.Empty
        Private _miningMethod As String = String.Empty
        Private _physicalColorDescription As String = String.Empty
        ''' <summary>
        ''' Drawing colour, red until set.
        ''' </summary>
        Private _displayColor As Color = Color.Red
        Private _isPyrotechnic As Boolean
        Private _delayScatter As Double
        Private _electronicMaxDelay As Double
        Private _slackLoadCorrection As Double
        ''' <summary>
        ''' The numbered series. The three delay lookups below search it in list order and take the
        ''' first match.
        ''' </summary>
        Private _pyrotechnicDelays As New List(Of DetonatorDelay)
        ''' <summary>
        ''' GetLegLengthColor takes the first match in list order. GetLegLength and GetMaxLegLength
        ''' sort by length themselves, so the list order only breaks ties there.
        ''' </summary>
        Private _legLengths As New List(Of DetonatorLegLength)

        Public Sub New()
        End Sub

        ''' <summary>
        ''' maxDelayOrNothing goes into ElectronicMaxDelay whatever isPyrotechnic says. The fields
        ''' are set directly rather than through SetField. IsDirty is cleared after the ID is
        ''' assigned, so a freshly built detonator starts unmodified.
        ''' </summary>
        Public Sub New(id As String, name As String, isPyrotechnic As Boolean, maxDelayOrNothing As Double)
            Me.ID = id
            _name = name
            _isPyrotechnic = isPyrotechnic
            _electronicMaxDelay = maxDelayOrNothing
            IsDirty = False
        End Sub

        Public ReadOnly Property DetonatorID As Integer
            Get
                Return UniqueID
            End Get
        End Property

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                ' If(value, String.Empty) keeps the field from ever holding Nothing.
                SetField(_name, If(value, String.Empty), PI_NAME)
            End Set
        End Property

        Public Property Comments As String
            Get
                Return _comments
            End Get
            Set(value As String)
                SetField(_comments, If(value, String.Empty), PI_COMMENTS)
            End Set
        End Property

        Public Property ManufacturerName As String
            Get
                Return _manufacturerName
            End Get
            Set(value As String)
                SetField(_manufacturerName, If(value, String.Empty), PI_MANUFACTURER_NAME)
            End Set
        End Property

        Public Property MiningMethod As String
            Get
                Return _miningMethod
            End Get
            Set(value As String)
                SetField(_miningMethod, If(value, String.Empty), PI_MINING_METHOD)
            End Set
        End Property

        Public Property PhysicalDetonatorColorDescription As String
            Get
                Return _physicalColorDescription
            End Get
            Set(value As String)
                SetField(_physicalColorDescription, If(value, String.Empty), PI_DETONATORCOLOR_DESCRIPTION)
            End Set
        End Property

        ''' <summary>The colour the detonator is drawn in.</summary>
        Public Property DetonatorDisplayColor As Color
            Get
                Return _displayColor
            End Get
            Set(value As Color)
                SetField(_displayColor, value, PI_DETONATORCOLOR)
            End Set
        End Property

        Public Property IsPyrotechnic As Boolean
            Get
                Return _isPyrotechnic
            End Get
            Set(value As Boolean)
                SetField(_isPyrotechnic, value, PI_IS_PYROTECHNIC)
            End Set
        End Property

        ''' <summary>The standard deviation of the firing time (s).</summary>
        Public Property DelayScatter As Double
            Get
                Return _delayScatter
            End Get
            Set(value As Double)
                SetField(_delayScatter, value, PI_DELAY_SCATTER)
            End Set
        End Property

        ''' <summary>The longest delay an electronic detonator can be programmed to (s).</summary>
        Public Property ElectronicMaxDelay As Double
            Get
                Return _electronicMaxDelay
            End Get
            Set(value As Double)
                SetField(_electronicMaxDelay, value, PI_ELECTRONIC_MAX_DELAY)
            End Set
        End Property

        ''' <summary>The leg length to add for the slack left when loading (m).</summary>
        Public Property SlackLoadCorrection As Double
            Get
                Return _slackLoadCorrection
            End Get
            Set(value As Double)
                SetField(_slackLoadCorrection, value, PI_SLACK_LOAD_CORRECTION)
            End Set
        End Property

        Public Property PyrotechnicDelays As List(Of DetonatorDelay)
            Get
                Return _pyrotechnicDelays
            End Get
            Set(value As List(Of DetonatorDelay))
                ' Replaces the whole list without SetField, so only OnPropertyChanged is called.
                ' Nothing becomes an empty list, which the lookups and WriteFields rely on. Later
                ' edits to the list or its items raise no notification on the detonator.
                _pyrotechnicDelays = If(value, New List(Of DetonatorDelay))
                OnPropertyChanged(NameOf(PyrotechnicDelays))
            End Set
        End Property

        Public Property LegLengths As List(Of DetonatorLegLength)
            Get
                Return _legLengths
            End Get
            Set(value As List(Of DetonatorLegLength))
                ' Same handling as PyrotechnicDelays: Nothing becomes an empty list, and only
                ' OnPropertyChanged is called.
                _legLengths = If(value, New List(Of DetonatorLegLength))
                OnPropertyChanged(NameOf(LegLengths))
            End Set
        End Property

        ''' <summary>The number of the pyrotechnic delay of this time (s), NaN when the series has none.</summary>
        Public Function GetDelayNumberFromDelayTime(delay As Double) As Double
            ' Times match within 0.0000005 s, so a time that differs from the stored one only by
            ' rounding still finds it. For example, 0.025 matches a stored 0.0250000001. The first
            ' delay in list order inside the tolerance wins.
            Dim match = _pyrotechnicDelays.FirstOrDefault(Function(d) System.Math.Abs(d.Delay - delay) < 0.0000005)
            Return If(match Is Nothing, Double.NaN, match.DelayNumber)
        End Function

        ''' <summary>The nominal time (s) of a pyrotechnic delay number, NaN when the series has none.</summary>
        Public Function GetDelayFromDelayNumber(delayNumber As Double) As Double
            ' Exact Double equality: 3 finds a stored 3.0, but 2.9999999 finds nothing and yields
            ' NaN. The first match in list order wins.
            Dim match = _pyrotechnicDelays.FirstOrDefault(Function(d) d.DelayNumber = delayNumber)
            Return If(match Is Nothing, Double.NaN, match.Delay)
        End Function

        Public Function DelayNumberExists(delayNumber As Double) As Boolean
            ' Uses the same exact comparison as GetDelayFromDelayNumber, so it is True exactly
            ' when that method finds a match.
            Return _pyrotechnicDelays.Any(Function(d) d.DelayNumber = delayNumber)
        End Function

        ''' <summary>The colour of the leg length, or the given colour when the detonator has no such length.</summary>
        Public Function GetLegLengthColor(legLength As Double, defaultColor As Color) As Color
            ' Same half-millionth tolerance as the time lookup; the first matching leg in list
            ' order gives its colour.
            Dim match = _legLengths.FirstOrDefault(Function(l) System.Math.Abs(l.LegLength - legLength) < 0.0000005)
            Return If(match Is Nothing, defaultColor, match.Color)
        End Function

        ''' <summary>The longest leg length, Nothing when none is given.</summary>
        Public Function GetMaxLegLength() As DetonatorLegLength
            ' Sorts by length descending and takes the first. OrderByDescending is stable, so
            ' among equal longest lengths the earlier one in the list wins; an empty list gives
            ' Nothing.
            Return _legLengths.OrderByDescending(Function(l) l.LegLength).FirstOrDefault()
        End Function

        ''' <summary>The leg length (m) a detonator this far down the hole needs: the shortest that reaches the
        ''' distance with the slack, the longest when none does; NaN when the detonator has none.</summary>
        Public Function GetLegLength(distance As Double) As Double
            ' The slack correction is added before choosing. A detonator 4.2 m down with 0.5 m
            ' slack needs 4.7 m.
            Dim needed = distance + _slackLoadCorrection
            ' Among legs at least that long, the shortest wins. With 3, 5 and 7 m legs, 4.7 m
            ' picks 5 m, while needing 8 m finds none and falls back to GetMaxLegLength, giving 7
            ' m. If(a, b) runs the fallback only when the query yields Nothing.
            Dim leg = If(_legLengths.Where(Function(l) l.LegLength >= needed).OrderBy(Function(l) l.LegLength).FirstOrDefault(), GetMaxLegLength())
            ' NaN only when the detonator has no leg lengths at all, since the fallback then also
            ' yields Nothing.
            Return If(leg Is Nothing, Double.NaN, leg.LegLength)
        End Function

        Public Shadows Function Clone() As Detonator
            ' DirectCast requires MyBase.Clone to return a Detonator and throws
            ' InvalidCastException otherwise. Shadows hides the base Clone only where the static
            ' type is Detonator.
            Return DirectCast(MyBase.Clone(), Detonator)
        End Function

        ''' <summary>
        ''' The field order here is the stored format. ReadFields reads the same fields in the same
        ''' order, so a field added or moved must change in both. Each list is preceded by its count
        ''' so the reader knows how many entries follow.
        ''' </summary>
        Protected Overrides Sub WriteFields(writer As BinaryWriter)
            ' Five strings in a fixed order; ReadFields reads them back with one ReadString each,
            ' in this order.
            For Each s In {_name, _comments, _manufacturerName, _miningMethod, _physicalColorDescription}
                writer.WriteText(s)
            Next
            writer.WriteColor(_displayColor)
            writer.Write(_isPyrotechnic)
            writer.Write(_delayScatter)
            writer.Write(_electronicMaxDelay)
            writer.Write(_slackLoadCorrection)
            ' Count first, then for each delay its number followed by its time.
            writer.Write(_pyrotechnicDelays.Count)
            For Each d In _pyrotechnicDelays
                writer.Write(d.DelayNumber)
                writer.Write(d.Delay)
            Next
            ' Count first, then for each leg its length followed by its colour.
            writer.Write(_legLengths.Count)
            For Each l In _legLengths
                writer.Write(l.LegLength)
                writer.WriteColor(l.Color)
            Next
        End Sub

        ''' <summary>
        ''' Builds both lists anew rather than appending, so reading into an existing detonator
        ''' drops the delays and leg lengths it held.
        ''' </summary>
        Protected Overrides Sub ReadFields(reader As BinaryReader, version As Integer)
            _name = reader.ReadString() : _comments = reader.ReadString() : _manufacturerName = reader.ReadString()
            _miningMethod = reader.ReadString() : _physicalColorDescription = reader.ReadString()
            _displayColor = reader.ReadColor()
            _isPyrotechnic = reader.ReadBoolean()
            _delayScatter = reader.ReadDouble() : _electronicMaxDelay = reader.ReadDouble() : _slackLoadCorrection = reader.ReadDouble()
            _pyrotechnicDelays = New List(Of DetonatorDelay)
            ' The upper bound is read once before looping; a count of zero skips the loop.
            For i = 1 To reader.ReadInt32()
                ' Visual Basic evaluates arguments left to right, so the number is read before the
                ' time, matching the write order.
                _pyrotechnicDelays.Add(New DetonatorDelay(reader.ReadDouble(), reader.ReadDouble()))
            Next
            _legLengths = New List(Of DetonatorLegLength)
            For i = 1 To reader.ReadInt32()
                ' Length is read before colour, as WriteFields wrote them.
                _legLengths.Add(New DetonatorLegLength(reader.ReadDouble(), reader.ReadColor()))
            Next
        End Sub

    End Class

End Namespace
