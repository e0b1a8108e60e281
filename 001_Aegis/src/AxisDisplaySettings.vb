' Holds how one chart axis is drawn and labelled: step sizes, which grid lines and labels show,
' line and text styles, label prefix, suffix and rounding, and label offsets and alignment. Each
' setter ignores a value equal to the current one. Otherwise it stores the value and raises
' PropertyChanged under the property's name, the same string as its PI_ constant. Write and Read
' turn the settings into a versioned binary record and back, in one fixed field order they must
' share. Load copies another instance into this one, Clone builds a new one, and Equals compares
' every setting.
Imports System.ComponentModel
Imports calmeZo.Utilities.Serialization.Binary
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.ObjectStyles

''' <remarks>
''' mostly, when settings change, you set up properties so that they fire a property changed event. BindableObject has a simple OnPropertyChanged(myProperty.Name) utility.
''' We also have custom properties with custom setters that set other values, or validate values, allowing for easy startup and operation behaviour. Be mindful when checking values that we're not trying to set a value that is already set. Always
''' check this before assignment - it's really quick, and 99% of our settings objects volunteer their own change events. 
''' </remarks>
Public Class AxisDisplaySettings
    Implements IBindableObject, IStreamable

    ''' <summary>
    ''' An axis shown with automatic steps (10, every 5th major), light grey dotted minor lines,
    ''' grey major lines, a black axis line and labels in the default text style, unrounded.
    ''' </summary>
    Public Sub New()
        ' Backing fields are set directly, so building an instance raises no PropertyChanged. The
        ' text offsets and TextAlignment keep their type defaults of zero.
        _StepSize = 10
        _MajorStep = 5
        _AutomaticStepSize = True
        _ShowAxis = True
        _ShowMinorGridLines = True
        _ShowMajorGridLines = True
        _MinorLineStyle = New LineStyle2(Drawing.Color.LightGray, 1.0!, Drawing.Drawing2D.DashStyle.Dot)
        _MajorLineStyle = New LineStyle2(Drawing.Color.Gray, 1.0!, Drawing.Drawing2D.DashStyle.Solid)
        _AxisLineStyle = New LineStyle2(Drawing.Color.Black, 1.0!, Drawing.Drawing2D.DashStyle.Solid)
        _LabelTextStyle = New TextStyle()
        _LabelPrefix = String.Empty
        _LabelSuffix = String.Empty
        _ShowGridLabels = True
        _LabelRounding = 1
        _ApplyRounding = False
    End Sub

    ''' <summary>Settings read from a stream written by <see cref="Write"/>.</summary>
    Public Sub New(inputStream As IO.Stream)
        ' Defaults come first so that anything the stream does not carry keeps the constructor's
        ' value. That covers fields newer than the record's version and an absent prefix or
        ' suffix.
        Me.New()
        Read(inputStream)
    End Sub

    ''' <summary>
    ''' Raised only through OnPropertyChanged, which every setter calls after storing a changed
    ''' value.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements IBindableObject.PropertyChanged

    Public Sub OnPropertyChanged(property_str As String)
        ' This instance is the sender. Callers pass the property's name, the same text as its PI_
        ' constant.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(property_str))
    End Sub


    Private _TextOffsetFromLine As Integer
    Public Const PI_TEXT_OFFSET_FROM_LINE As String = "TextOffsetFromLine"
    Public Property TextOffsetFromLine As Integer
        Get
            Return Me._TextOffsetFromLine
        End Get
        Set(value As Integer)
            ' Equal values return early so listeners hear only real changes. The same guard
            ' appears in every setter below.
            If value = Me._TextOffsetFromLine Then Return

            Me._TextOffsetFromLine = value
            Me.OnPropertyChanged("TextOffsetFromLine")
        End Set
    End Property


    Private _TextOffsetAlongLine As Integer
    Public Const PI_TEXT_OFFSET_ALONG_LINE As String = "TextOffsetAlongLine"
    Public Property TextOffsetAlongLine As Integer
        Get
            Return Me._TextOffsetAlongLine
        End Get
        Set(value As Integer)
            If value = Me._TextOffsetAlongLine Then Return

            Me._TextOffsetAlongLine = value
            Me.OnPropertyChanged("TextOffsetAlongLine")
        End Set
    End Property


    Private _TextAlignment As GDIHelper.TextAlignmentOptions
    Public Const PI_TEXT_ALIGNMENT As String = "TextAlignment"
    Public Property TextAlignment As GDIHelper.TextAlignmentOptions
        Get
            Return Me._TextAlignment
        End Get
        Set(value As GDIHelper.TextAlignmentOptions)
            If value = Me._TextAlignment Then Return

            Me._TextAlignment = value
            Me.OnPropertyChanged("TextAlignment")
        End Set
    End Property


    Private _StepSize As Double
    Public Const PI_STEP_SIZE As String = "StepSize"
    Public Property StepSize As Double
        Get
            Return Me._StepSize
        End Get
        Set(value As Double)
            ' Doubles count as equal within 0.0001. Setting 10.00005 over 10 keeps 10 and raises
            ' nothing, while 10.001 is stored and announced.
            If Math.Abs(value - Me._StepSize) < 0.0001 Then Return

            Me._StepSize = value
            Me.OnPropertyChanged("StepSize")
        End Set
    End Property


    Private _MajorStep As Double
    Public Const PI_MAJOR_STEP As String = "MajorStep"
    Public Property MajorStep As Double
        Get
            Return Me._MajorStep
        End Get
        Set(value As Double)
            If Math.Abs(value - Me._MajorStep) < 0.0001 Then Return

            Me._MajorStep = value
            Me.OnPropertyChanged("MajorStep")
        End Set
    End Property


    Private _AutomaticStepSize As Boolean
    Public Const PI_AUTOMATIC_STEP_SIZE As String = "AutomaticStepSize"
    Public Property AutomaticStepSize As Boolean
        Get
            Return Me._AutomaticStepSize
        End Get
        Set(value As Boolean)
            If Object.Equals(value, Me._AutomaticStepSize) Then Return

            Me._AutomaticStepSize = value
            Me.OnPropertyChanged("AutomaticStepSize")
        End Set
    End Property


    Private _ShowAxis As Boolean
    Public Const PI_SHOW_AXIS As String = "ShowAxis"
    Public Property ShowAxis As Boolean
        Get
            Return Me._ShowAxis
        End Get
        Set(value As Boolean)
            If Object.Equals(value, Me._ShowAxis) Then Return

            Me._ShowAxis = value
            Me.OnPropertyChanged("ShowAxis")
        End Set
    End Property

    Private _ShowMinorGridLines As Boolean
    Public Const PI_SHOW_MINOR_LINES As String = "ShowMinorGridLines"
    Public Property ShowMinorGridLines As Boolean
        Get
            Return Me._ShowMinorGridLines
        End Get
        Set(value As Boolean)
            If value = Me._ShowMinorGridLines Then Return

            Me._ShowMinorGridLines = value
            Me.OnPropertyChanged("ShowMinorGridLines")
        End Set
    End Property


    Private _ShowMajorGridLines As Boolean
    Public Const PI_SHOW_MAJOR_LINES As String = "ShowMajorGridLines"
    Public Property ShowMajorGridLines As Boolean
        Get
            Return Me._ShowMajorGridLines
        End Get
        Set(value As Boolean)
            If value = Me._ShowMajorGridLines Then Return

            Me._ShowMajorGridLines = value
            Me.OnPropertyChanged("ShowMajorGridLines")
        End Set
    End Property


    Private _MinorLineStyle As LineStyle2
    Public Const PI_MINOR_LINE_STYLE As String = "MinorLineStyle"
    Public Property MinorLineStyle As LineStyle2
        Get
            ' The getter never returns Nothing. A field cleared by the setter is refilled here
            ' with black at alpha 32, solid, thickness 1, without raising PropertyChanged. This
            ' differs from the constructor's light grey dotted line, so it appears only after the
            ' style was set to Nothing.
            If (Me._MinorLineStyle Is Nothing) Then Me._MinorLineStyle = New LineStyle2() With {.Color = System.Drawing.Color.FromArgb(32, Drawing.Color.Black), .DashStyle = Drawing2D.DashStyle.Solid, .Thickness = 1}
            Return Me._MinorLineStyle
        End Get
        Set(value As LineStyle2)
            ' Object.Equals returns True for the same reference or for two Nothings. It returns
            ' False when only one side is Nothing, and only then asks the style's own Equals.
            ' Assigning the style already held raises nothing.
            If Object.Equals(value, Me._MinorLineStyle) Then Return

            Me._MinorLineStyle = value
            Me.OnPropertyChanged("MinorLineStyle")
        End Set
    End Property


    Private _MajorLineStyle As LineStyle2
    Public Const PI_MAJOR_LINE_STYLE As String = "MajorLineStyle"
    Public Property MajorLineStyle As LineStyle2
        Get
            ' Same lazy refill as MinorLineStyle, here black at alpha 72 and thickness 2.
            If (Me._MajorLineStyle Is Nothing) Then Me._MajorLineStyle = New LineStyle2() With {.Color = Color.FromArgb(72, Drawing.Color.Black), .DashStyle = Drawing2D.DashStyle.Solid, .Thickness = 2}
            Return Me._MajorLineStyle
        End Get
        Set(value As LineStyle2)
            If Object.Equals(value, Me._MajorLineStyle) Then Return

            Me._MajorLineStyle = value
            Me.OnPropertyChanged("MajorLineStyle")
        End Set
    End Property


    Private _AxisLineStyle As LineStyle2
    Public Const PI_AXIS_LINE_STYLE As String = "AxisLineStyle"
    Public Property AxisLineStyle As LineStyle2
        Get
            ' Lazy refill with opaque black at thickness 0.5, thinner than the constructor's 1.0.
            If (Me._AxisLineStyle Is Nothing) Then Me._AxisLineStyle = New LineStyle2() With {.Color = Drawing.Color.Black, .DashStyle = Drawing2D.DashStyle.Solid, .Thickness = 0.5}
            Return Me._AxisLineStyle
        End Get
        Set(value As LineStyle2)
            If Object.Equals(value, Me._AxisLineStyle) Then Return

            Me._AxisLineStyle = value
            Me.OnPropertyChanged("AxisLineStyle")
        End Set
    End Property

    Private _LabelTextStyle As TextStyle
    Public Const PI_LABEL_TEXT_STYLE As String = "LabelTextStyle"
    Public Property LabelTextStyle As TextStyle
        Set(value As TextStyle)
            If Object.Equals(value, Me._LabelTextStyle) Then Return
            Me._LabelTextStyle = value
            Me.OnPropertyChanged("LabelTextStyle")
        End Set
        Get
            ' A cleared text style is refilled with a fresh TextStyle, so Write, Load, Clone and
            ' Equals can call into it without a null check.
            If (Me._LabelTextStyle Is Nothing) Then Me._LabelTextStyle = New TextStyle()
            Return Me._LabelTextStyle
        End Get
    End Property

    Private _LabelPrefix As String
    Public Const PI_LABEL_PREFIX As String = "LabelPrefix"
    Public Property LabelPrefix As String
        Get
            Return Me._LabelPrefix
        End Get
        Set(value As String)
            ' String.Equals treats Nothing and String.Empty as different. Switching between them
            ' raises PropertyChanged even though Write stores both the same way.
            If String.Equals(value, Me._LabelPrefix) Then Return
            Me._LabelPrefix = value
            Me.OnPropertyChanged("LabelPrefix")
        End Set
    End Property

    Private _LabelSuffix As String
    Public Const PI_LABEL_SUFFIX As String = "LabelSuffix"
    Public Property LabelSuffix As String
        Get
            Return Me._LabelSuffix
        End Get
        Set(value As String)
            If String.Equals(value, Me._LabelSuffix) Then Return
            Me._LabelSuffix = value
            Me.OnPropertyChanged("LabelSuffix")
        End Set
    End Property

    Private _ShowGridLabels As Boolean
    Public Const PI_SHOW_GRID_LABELS As String = "ShowGridLabels"
    Public Property ShowGridLabels As Boolean
        Get
            Return Me._ShowGridLabels
        End Get
        Set(value As Boolean)
            If value = Me._ShowGridLabels Then Return

            Me._ShowGridLabels = value
            Me.OnPropertyChanged("ShowGridLabels")
        End Set
    End Property


    Private _LabelRounding As Double
    Public Const PI_LABEL_ROUNDING As String = "LabelRounding"
    Public Property LabelRounding As Double
        Get
            Return Me._LabelRounding
        End Get
        Set(value As Double)
            ' Same 0.0001 tolerance as the step sizes, so a rounding finer than that, such as
            ' 0.00005 set over 0, is ignored.
            If System.Math.Abs(value - Me._LabelRounding) < 0.0001 Then Return

            Me._LabelRounding = value
            Me.OnPropertyChanged("LabelRounding")
        End Set
    End Property


    Private _ApplyRounding As Boolean
    Public Const PI_APPLY_ROUNDING As String = "ApplyRounding"
    Public Property ApplyRounding As Boolean
        Get
            Return _ApplyRounding
        End Get
        Set(value As Boolean)
            If (value = _ApplyRounding) Then Return

            Me._ApplyRounding = value
            Me.OnPropertyChanged("ApplyRounding")
        End Set
    End Property

    Public Const PI_NO_ROUNDING As String = "NoRounding"
    ''' <summary>
    ''' An inverted view of ApplyRounding with no field of its own. Setting it goes through
    ''' ApplyRounding, so the notification carries the name ApplyRounding, never NoRounding.
    ''' </summary>
    Public Property NoRounding As Boolean
        Get
            Return Not Me.ApplyRounding
        End Get
        Set(value As Boolean)
            ApplyRounding = Not value
        End Set
    End Property

    ''' <summary>
    ''' Format number that Write puts first. Read takes older numbers and reads only the fields each
    ''' holds: version 2 added TextOffsetFromLine and TextAlignment, and version 3 added
    ''' TextOffsetAlongLine.
    ''' </summary>
    Private Const VERSION As Integer = 3

    Public Overrides Function Equals(obj As Object) As Boolean
        ' Equality requires the exact same runtime type, so an instance of a derived class never
        ' equals an AxisDisplaySettings. After that, all eighteen settings are compared and the
        ' first difference returns False.
        If (Me Is obj) Then
            Return True
        ElseIf (obj Is Nothing OrElse Not obj.GetType().Equals(Me.GetType())) Then
            Return False
        Else
            Dim other = DirectCast(obj, AxisDisplaySettings)
            ' StepSize uses a tighter tolerance, 0.00001, than its setter's 0.0001. Here 10 and
            ' 10.00005 are unequal, although the setter treats them as the same value.
            If (Math.Abs(Me.StepSize - other.StepSize) > 0.00001) Then
                Return False
            ElseIf (Math.Abs(Me.MajorStep - other.MajorStep) > 0.0001) Then
                Return False
            ElseIf (Math.Abs(Me.LabelRounding - other.LabelRounding) > 0.0001) Then
                Return False
            ElseIf (Me.AutomaticStepSize <> other.AutomaticStepSize) Then
                Return False
            ElseIf (Me.ShowMajorGridLines <> other.ShowMajorGridLines) Then
                Return False
            ElseIf (Me.ShowMinorGridLines <> other.ShowMinorGridLines) Then
                Return False
            ElseIf (Me.ShowAxis <> other.ShowAxis) Then
                Return False
            ElseIf (Not Object.Equals(Me.AxisLineStyle, other.AxisLineStyle)) Then
                Return False
            ElseIf (Not Object.Equals(Me.MajorLineStyle, other.MajorLineStyle)) Then
                Return False
            ElseIf (Not Object.Equals(Me.MinorLineStyle, other.MinorLineStyle)) Then
                Return False
            ElseIf (Not Object.Equals(Me.LabelTextStyle, other.LabelTextStyle)) Then
                Return False
            ElseIf (Not String.Equals(Me.LabelPrefix, other.LabelPrefix)) Then
                Return False
            ElseIf (Not String.Equals(Me.LabelSuffix, other.LabelSuffix)) Then
                Return False
            ElseIf (Me.ShowGridLabels <> other.ShowGridLabels) Then
                Return False
            ElseIf (Me.ApplyRounding <> other.ApplyRounding) Then
                Return False
            ElseIf (Me.TextOffsetFromLine <> other.TextOffsetFromLine) Then
                Return False
            ElseIf (Me.TextOffsetAlongLine <> other.TextOffsetAlongLine) Then
                Return False
            ElseIf (Me.TextAlignment <> other.TextAlignment) Then
                Return False
            End If

            Return True
        End If
    End Function

    Public Sub Read(inputStream As IO.Stream) Implements IStreamable.Read
        Dim binary_reader As IO.BinaryReader = Nothing
        Dim version_number As Integer = 0

        ' read in the stream data here
        binary_reader = New IO.BinaryReader(inputStream)
        ' The first Int32 is the format number. It is handed to CheckVersion with this class's
        ' VERSION and name before any field is read.
        version_number = binary_reader.ReadInt32()
        calmeZo.Utilities.Serialization.Binary.VersionHelpers.CheckVersion(VERSION, version_number, Me.GetType().Name)
        ' If the number is below 1, no fields are read here and current values stay. Otherwise
        ' fields are read in exactly the order Write emits them.
        If (version_number >= 1) Then
            ' Values go through the property setters, so each value that differs from the current
            ' one raises PropertyChanged during reading.
            Me.StepSize = binary_reader.ReadDouble()
            Me.MajorStep = binary_reader.ReadDouble()
            Me.AutomaticStepSize = binary_reader.ReadBoolean()
            Me.ShowMajorGridLines = binary_reader.ReadBoolean()
            Me.ShowMinorGridLines = binary_reader.ReadBoolean()

            Me.ShowAxis = binary_reader.ReadBoolean()
            ' The nested styles read themselves from the same stream the reader wraps, so their
            ' bytes sit between ShowAxis and the prefix flag. Changing this order here or in Write
            ' makes stored records unreadable.
            Me.MinorLineStyle = New LineStyle2(inputStream)
            Me.MajorLineStyle = New LineStyle2(inputStream)
            Me.AxisLineStyle = New LineStyle2(inputStream)
            ' A Boolean flag says whether a string follows. When it is False nothing is assigned,
            ' so the prefix keeps its existing value, String.Empty for an instance built from a
            ' stream.
            If (binary_reader.ReadBoolean) Then
                Me.LabelPrefix = binary_reader.ReadString()
            End If
            If (binary_reader.ReadBoolean) Then
                Me.LabelSuffix = binary_reader.ReadString()
            End If
            Me.LabelTextStyle = New TextStyle(inputStream)
            Me.ShowGridLabels = binary_reader.ReadBoolean()
            Me.LabelRounding = binary_reader.ReadDouble()
            Me.ApplyRounding = binary_reader.ReadBoolean()
            ' A version-1 record ends after ApplyRounding, and a version-2 record ends after
            ' TextAlignment. The values not present keep what they held, zero for a newly
            ' constructed instance.
            If (version_number >= 2) Then
                Me.TextOffsetFromLine = binary_reader.ReadInt32
                ' TextAlignment is stored as an Int32 and converted back to the enum on
                ' assignment.
                Me.TextAlignment = binary_reader.ReadInt32
            End If
            If (version_number >= 3) Then
                Me.TextOffsetAlongLine = binary_reader.ReadInt32()
            End If
        End If

    End Sub

    Public Sub Write(outputStream As IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version) Implements IStreamable.Write
        Dim binary_writer As System.IO.BinaryWriter
        binary_writer = New System.IO.BinaryWriter(outputStream)

        ' The current VERSION and every field are always written, whatever saveAsReleaseVersion
        ' says. That argument is only passed on to the nested styles' Write.
        binary_writer.Write(VERSION)
        binary_writer.Write(Me.StepSize)
        binary_writer.Write(Me.MajorStep)
        binary_writer.Write(Me.AutomaticStepSize)
        binary_writer.Write(Me.ShowMajorGridLines)
        binary_writer.Write(Me.ShowMinorGridLines)

        binary_writer.Write(Me.ShowAxis)
        ' The getters fill a Nothing style before Write is called on it, so each style always
        ' contributes its record.
        Me.MinorLineStyle.Write(outputStream, saveAsReleaseVersion)
        Me.MajorLineStyle.Write(outputStream, saveAsReleaseVersion)
        Me.AxisLineStyle.Write(outputStream, saveAsReleaseVersion)
        ' Nothing and "" both become a single False. A prefix such as "$" becomes True followed by
        ' the length-prefixed string that BinaryWriter writes.
        binary_writer.Write(Not String.IsNullOrEmpty(Me.LabelPrefix))
        If Not String.IsNullOrEmpty(Me.LabelPrefix) Then
            binary_writer.Write(Me.LabelPrefix)
        End If
        binary_writer.Write(Not String.IsNullOrEmpty(Me.LabelSuffix))
        If Not String.IsNullOrEmpty(Me.LabelSuffix) Then
            binary_writer.Write(Me.LabelSuffix)
        End If
        Me.LabelTextStyle.Write(outputStream, saveAsReleaseVersion)
        binary_writer.Write(Me.ShowGridLabels)
        binary_writer.Write(Me.LabelRounding)
        binary_writer.Write(Me.ApplyRounding)
        binary_writer.Write(Me.TextOffsetFromLine)
        ' The enum is written as its Int32 value, matching ReadInt32 in Read.
        binary_writer.Write(CInt(Me.TextAlignment))
        binary_writer.Write(Me.TextOffsetAlongLine)
        ' Flush pushes anything the writer still holds to the stream. The writer is not closed, so
        ' the caller's stream stays open.
        binary_writer.Flush()

    End Sub

    Public Sub Load(settings As IBindableObject) Implements IBindableObject.Load
        ' Anything that is not an AxisDisplaySettings, including Nothing, is ignored and leaves
        ' this instance unchanged.
        Dim source = TryCast(settings, AxisDisplaySettings)
        If source Is Nothing Then Return

        Me.AutomaticStepSize = source.AutomaticStepSize
        ' Styles are copied into the objects already held here through their own Load rather than
        ' being replaced. Code holding this instance's style objects keeps seeing the same
        ' objects. Plain values go through the setters and raise PropertyChanged only where they
        ' differ.
        Me.AxisLineStyle.Load(source.AxisLineStyle)
        Me.LabelPrefix = source.LabelPrefix
        Me.LabelSuffix = source.LabelSuffix
        Me.LabelTextStyle.Load(source.LabelTextStyle)
        Me.MajorLineStyle.Load(source.MajorLineStyle)
        Me.MinorLineStyle.Load(source.MinorLineStyle)
        Me.MajorStep = source.MajorStep
        Me.ShowAxis = source.ShowAxis
        Me.ShowMajorGridLines = source.ShowMajorGridLines
        Me.ShowMinorGridLines = source.ShowMinorGridLines
        Me.StepSize = source.StepSize
        Me.ShowGridLabels = source.ShowGridLabels
        Me.LabelRounding = source.LabelRounding
        Me.ApplyRounding = source.ApplyRounding
        Me.TextOffsetFromLine = source.TextOffsetFromLine
        Me.TextOffsetAlongLine = source.TextOffsetAlongLine
        Me.TextAlignment = source.TextAlignment

    End Sub

    Public Function BindableObjectClone() As IBindableObject Implements IBindableObject.Clone
        ' Returns the typed Clone through the interface type.
        Return Me.Clone()
    End Function

    Public Function Clone() As AxisDisplaySettings
        ' Starts from constructor defaults and assigns each setting through its setter; no
        ' handlers are attached yet, so those changes notify nobody. Styles receive the result of
        ' their own Clone instead of the references this instance holds.
        Return New AxisDisplaySettings() With {
            .ApplyRounding = Me.ApplyRounding,
            .AutomaticStepSize = Me.AutomaticStepSize,
            .AxisLineStyle = AxisLineStyle.Clone,
            .LabelPrefix = Me.LabelPrefix,
            .LabelRounding = Me.LabelRounding,
            .LabelSuffix = Me.LabelSuffix,
            .LabelTextStyle = Me.LabelTextStyle.Clone(),
            .MajorLineStyle = MajorLineStyle.Clone,
            .MinorLineStyle = MinorLineStyle.Clone,
            .MajorStep = Me.MajorStep,
            .NoRounding = Me.NoRounding,
            .ShowAxis = Me.ShowAxis,
            .ShowGridLabels = Me.ShowGridLabels,
            .ShowMajorGridLines = Me.ShowMajorGridLines,
            .ShowMinorGridLines = Me.ShowMinorGridLines,
            .StepSize = Me.StepSize,
            .TextOffsetFromLine = Me.TextOffsetFromLine,
            .TextOffsetAlongLine = Me.TextOffsetAlongLine,
            .TextAlignment = Me.TextAlignment
        }
    End Function
End Class
