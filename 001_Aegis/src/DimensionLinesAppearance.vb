' Holds the drawing settings for dimension lines and raises PropertyChanged when one of them
' changes. Most setters first compare the new value with the stored one and return early if they
' match. LineThickness has no such check and always raises the event. Serialize copies the
' settings into the nested package class and writes it as JSON with the shared serializer
' settings. Deserialize reads such a package back, and LoadFromDataPackage rebuilds an instance,
' skipping enum values that their types do not define.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports Newtonsoft.Json
Imports UUBase.Common.Serialization
Imports UUBase.Common.TypeConversion

<TypeConverter(GetType(GenericTypeConverter2(Of DimensionLinesAppearance)))>
Public Class DimensionLinesAppearance
    Implements INotifyPropertyChanged
    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Every setter passes NameOf its own property, so the name in the event is the same string
    ''' held by the matching PI_ constant.
    ''' </summary>
    Protected Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Overrides the default Object.ToString, which would return the type name, so an empty string
    ''' is shown instead.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return String.Empty
    End Function

    Private _ShowArrows As Boolean
    Public Property ShowArrows As Boolean
        Get
            Return _ShowArrows
        End Get
        Set(ByVal value As Boolean)
            If _ShowArrows = value Then Exit Property
            _ShowArrows = value
            OnPropertyChanged(NameOf(ShowArrows))
        End Set
    End Property
    ''' <summary>
    ''' NameOf gives the literal "ShowArrows", so handlers can compare e.PropertyName against this
    ''' constant instead of a hand-typed string.
    ''' </summary>
    Public Const PI_SHOW_ARROWS As String = NameOf(ShowArrows)

    Private _DimensionTextOffset As Single
    Public Property DimensionTextOffset As Single
        Get
            Return _DimensionTextOffset
        End Get
        Set(ByVal value As Single)
            If _DimensionTextOffset = value Then Exit Property
            _DimensionTextOffset = value
            OnPropertyChanged(NameOf(DimensionTextOffset))
        End Set
    End Property
    Public Const PI_DIMENSION_TEXT_OFFSET As String = NameOf(DimensionTextOffset)

    Private _DimensionUnits As UnitType
    Public Property DimensionUnits As UnitType
        Get
            Return _DimensionUnits
        End Get
        Set(ByVal value As UnitType)
            If value = _DimensionUnits Then Exit Property
            _DimensionUnits = value
            OnPropertyChanged(NameOf(DimensionUnits))
        End Set
    End Property
    Public Const PI_DIMENSION_UNITS As String = NameOf(DimensionUnits)

    Private _DimensionFont As Font
    Public Property DimensionFont As Font
        Get
            Return _DimensionFont
        End Get
        Set(ByVal value As Font)
            ' Font is compared by reference, so assigning a different Font object with identical
            ' settings still stores it and raises PropertyChanged.
            If _DimensionFont Is value Then Exit Property
            _DimensionFont = value
            OnPropertyChanged(NameOf(DimensionFont))
        End Set
    End Property
    Public Const PI_DIMENSION_FONT As String = NameOf(DimensionFont)

    Private _DimensionColor As Color
    Public Property DimensionColor As Color
        Get
            Return _DimensionColor
        End Get
        Set(ByVal value As Color)
            If _DimensionColor = value Then Exit Property
            _DimensionColor = value
            OnPropertyChanged(NameOf(DimensionColor))
        End Set
    End Property
    Public Const PI_DIMENSION_COLOR As String = NameOf(DimensionColor)

    Private _LineDashStyle As System.Drawing.Drawing2D.DashStyle
    Public Property LineDashStyle As System.Drawing.Drawing2D.DashStyle
        Get
            Return _LineDashStyle
        End Get
        Set(ByVal value As System.Drawing.Drawing2D.DashStyle)
            If _LineDashStyle = value Then Exit Property
            _LineDashStyle = value
            OnPropertyChanged(NameOf(LineDashStyle))
        End Set
    End Property
    Public Const PI_LINE_DASH_STYLE As String = NameOf(LineDashStyle)

    Private _DimensionEndCapSizes As Single
    Public Property DimensionEndCapSizes As Single
        Get
            Return _DimensionEndCapSizes
        End Get
        Set(ByVal value As Single)
            ' The check compares the raw value before Math.Abs. With 2 stored, setting -2 passes
            ' the check, stores Math.Abs(-2) = 2 again and still raises PropertyChanged.
            If _DimensionEndCapSizes = value Then Exit Property
            _DimensionEndCapSizes = Math.Abs(value)
            OnPropertyChanged(NameOf(DimensionEndCapSizes))
        End Set
    End Property
    Public Const PI_DIMENSION_END_CAP_SIZES As String = NameOf(DimensionEndCapSizes)

    Private _lineThickness As Single
    Public Property LineThickness As Single
        Get
            Return _lineThickness
        End Get
        Set(ByVal value As Single)
            ' With no equality check, every assignment raises PropertyChanged, even an unchanged
            ' value. Negative input is stored as its magnitude, so -1.5 becomes 1.5.
            _lineThickness = Math.Abs(value)
            OnPropertyChanged(NameOf(LineThickness))
        End Set
    End Property
    Public Const PI_LINE_THICKNESS As String = NameOf(LineThickness)

    Public Function Serialize() As String
        Dim settings = Serialization.SerializationBinder.SerializationSettings()
        ' GetDataPackage copies the current settings into a package, and that package, not this
        ' object, is what gets written as JSON.
        Return JSONHelper.Serialize(Of DimensionLinesAppearanceDP)(DimensionLinesAppearanceDP.GetDataPackage(Me), settings)
    End Function
    Public Shared Function Deserialize(serialized As String) As DimensionLinesAppearance
        Dim settings = Serialization.SerializationBinder.SerializationSettings()
        ' The package is read with the same serializer settings Serialize uses.
        ' LoadFromDataPackage then returns Nothing if the JSON yields no package.
        Dim tmp = JSONHelper.Deserialize(Of DimensionLinesAppearanceDP)(serialized, Serialization.SerializationBinder.SerializationSettings())
        Return DimensionLinesAppearanceDP.LoadFromDataPackage(tmp)
    End Function

    Partial Public Class DimensionLinesAppearanceDP
        Public Property ShowArrows As Boolean
        Public Property EndCapSize As Single
        ''' <summary>
        ''' Both enum settings are kept as plain integers here and are checked against their enum
        ''' types only when loaded back.
        ''' </summary>
        Public Property DashStyle As Integer
        Public Property Units As Integer
        Public Property TextOffset As Single
        Public Property LineColor As Color
        Public Property TextFont As Font
        Public Property LineThickness As Single

        Public Sub New()
        End Sub

        ''' <summary>The package of the appearance's settings, what LoadFromDataPackage reads back.</summary>
        Public Sub New(fs As DimensionLinesAppearance)
            ShowArrows = fs.ShowArrows
            EndCapSize = fs.DimensionEndCapSizes
            ' The enum is cast to Integer so the package carries its numeric value, for example
            ' DashStyle.Dash becomes 1.
            DashStyle = CInt(fs.LineDashStyle)
            Units = CInt(fs.DimensionUnits)
            TextOffset = fs.DimensionTextOffset
            LineColor = fs.DimensionColor
            TextFont = fs.DimensionFont
            LineThickness = fs.LineThickness
        End Sub

        ''' <summary>
        ''' For a Nothing argument this returns a package with default values: False, zeros, an
        ''' empty Color and no font.
        ''' </summary>
        Public Shared Function GetDataPackage(fs As DimensionLinesAppearance) As DimensionLinesAppearanceDP
            Dim retVal As DimensionLinesAppearanceDP
            If fs IsNot Nothing Then
                retVal = New DimensionLinesAppearanceDP(fs)
            Else
                retVal = New DimensionLinesAppearanceDP
            End If
            Return retVal
        End Function
        Public Shared Function LoadFromDataPackage(dataPackage As DimensionLinesAppearanceDP) As DimensionLinesAppearance
            Dim retVal As DimensionLinesAppearance
            ' Assignments go through the public setters, so Math.Abs is applied again to the end
            ' cap size and line thickness read from the package.
            If dataPackage IsNot Nothing Then
                retVal = New DimensionLinesAppearance
                retVal.ShowArrows = dataPackage.ShowArrows
                retVal.DimensionColor = dataPackage.LineColor
                retVal.DimensionEndCapSizes = dataPackage.EndCapSize
                retVal.DimensionFont = dataPackage.TextFont
                retVal.DimensionTextOffset = dataPackage.TextOffset
            Else
                Return Nothing
            End If
            retVal.LineThickness = dataPackage.LineThickness
            ' IsDefined checks the raw integer, so an undefined value such as 99 leaves
            ' DimensionUnits at its default instead of storing an invalid enum.
            If [Enum].IsDefined(GetType(UnitType), dataPackage.Units) Then retVal.DimensionUnits = dataPackage.Units
            ' The same check applies to the dash style: an undefined number leaves LineDashStyle
            ' at its default value of 0, which is Solid.
            If [Enum].IsDefined(GetType(DashStyle), dataPackage.DashStyle) Then retVal.LineDashStyle = dataPackage.DashStyle
            Return retVal
        End Function

        ''' <summary>
        ''' Returns a one-element array holding the package class's own name, as NameOf produces it.
        ''' </summary>
        Public Shared Function GetAcceptableTypeNames() As String()
            Return {NameOf(DimensionLinesAppearanceDP)}
        End Function
    End Class
End Class
