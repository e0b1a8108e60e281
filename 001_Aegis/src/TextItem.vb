' TextItem is a report item that draws a block of text, optionally rotated, inside its rectangle.
' The text lives in a SymbolResolver, which supplies the item's Context and the ParsedText that is
' actually drawn. Page values and the context objects are forwarded to the resolver so it holds
' the same values as the item. Setters raise a change notification only when the value really
' changes, and buildPropertySettingsList exposes those properties to the editor. The item persists
' after its base data as a versioned record, and Draw moves the origin to the rectangle's centre,
' rotates, paints, then undoes both transforms.
Imports DevComponents.DotNetBar
Imports System.IO
Imports System.Drawing.Drawing2D
Imports UUBase.Converter
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports calmeZo.Aegis.Base
Imports calmeZo.Utilities.Serialization.Binary

Public Class TextItem
    Inherits ReportItemWithContext
    Implements IDrawsStringItem

    ''' <summary>An empty text in black Arial 10, left aligned at the top, with no border.</summary>
    Public Sub New()
        ' The resolver owns the text, so Text, Context and the drawn ParsedText all come from it;
        ' it must exist before any of those members are used.
        _symbolResolver = New SymbolResolver(False) With {.Text = String.Empty}
        _format = New StringFormat()
        _verticalAlignment = VisualStyles.VerticalAlignment.Top
        _textColor = Color.Black
        _font = New Font("Arial", 10.0F)
        ' A factor of 1 makes ScaledFont draw at the font's own size until ScaleFont supplies
        ' another factor.
        _fontScale = 1
        _borderWidth = 0
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As System.IO.Stream)
        ' Running the default constructor first gives every field a value, so fields that an older
        ' stream version does not contain keep their defaults: rotation 0 below version 2, Top
        ' alignment below version 3.
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    Private _symbolResolver As SymbolResolver
    ''' <summary>
    ''' Only Alignment is set on this format; it carries Justification and is passed to both
    ''' MeasureString and DrawString.
    ''' </summary>
    Private _format As StringFormat
    Private _verticalAlignment As VisualStyles.VerticalAlignment

    ''' <summary>
    ''' Значение свойства Rotation - угол поворота текста
    ''' </summary>
    Public Const ROTATION_PROPERTY_IDENTIFIER As String = "Rotation"

    ''' <summary>
    ''' Значение свойства Context - контексты, которые можно привязать к положению
    ''' </summary>
    Private Const CONTEXT_PROPERTY_IDENTIFIER As String = "Context"

    ''' <summary>
    ''' Значение свойства Justification - выравнивание по горизонтали
    ''' </summary>
    Public Const JUSTIFICATION_PROPERTY_IDENTIFIER As String = "Justification"

    ''' <summary>
    ''' Значение свойства Text - текст
    ''' </summary>
    Public Const TEXT_PROPERTY_IDENTIFIER As String = "Text"

    ''' <summary>
    ''' Значение свойства VerticalAlignment - выравнивание по вертикали
    ''' </summary>
    Public Const VERTICAL_ALIGNMENT_PROPERTY_IDENTIFIER As String = "VerticalAlignment"

    ''' <summary>
    ''' Значение свойства TextColor - цвет текста
    ''' </summary>
    Public Const TEXT_COLOR_PROPERTY_IDENTIFIER As String = "TextColor"
    Private _textColor As Color

    ''' <summary>
    ''' Значение свойства FONT - обозначающее шрифт
    ''' </summary>
    Public Const FONT_PROPERTY_IDENTIFIER As String = "Font"
    Private _font As Font

    ''' <summary>
    ''' ReadFromStream reads fields in the order they were added per version, so a new field must be
    ''' appended at the end of writeToStream and guarded by a higher version number.
    ''' </summary>
    Public Const CURRENT_VERSION As Integer = 3

    Private _fontScale As Single

    Public Overrides WriteOnly Property Page As Integer
        Set(ByVal value As Integer)
            MyBase.Page = value
            ' Forwarding keeps the resolver's page number equal to the item's; the same pattern
            ' follows for page count and page reference.
            _symbolResolver.Page = value
        End Set
    End Property

    Public Overrides WriteOnly Property PageCount As Integer
        Set(ByVal value As Integer)
            MyBase.PageCount = value
            _symbolResolver.PageCount = value
        End Set
    End Property

    Public Overrides WriteOnly Property PageReference As ReportPage
        Set(ByVal value As ReportPage)
            MyBase.PageReference = value
            _symbolResolver.PageReference = value
        End Set
    End Property

    ''' <summary>
    ''' Угол поворота текста в программе
    ''' </summary>
    ''' <value>Угол поворота</value>
    ''' <returns>Угол поворота</returns>
    <TypeConverter(GetType(AngleDegreeTypeConverter))>
    Public Property Rotation As Single
        Get
            Return _rotation
        End Get
        Set(value As Single)
            ' Changes smaller than 0.001 are ignored without notification; otherwise the value is
            ' clamped to the range -360 to 360, so 400 is stored as 360 and -500 as -360.
            If Math.Abs(_rotation - value) < 0.001 Then Return
            If value > 360 Then
                _rotation = 360
            ElseIf value < -360 Then
                _rotation = -360
            Else
                _rotation = value
            End If
            OnPropertyChanged(ROTATION_PROPERTY_IDENTIFIER)
        End Set
    End Property
    Private _rotation As Single

    ''' <summary>
    ''' Контекст
    ''' </summary>
    ''' <value>Контекст</value>
    ''' <returns>Контекст</returns>
    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            ' There is no separate context field: the context is whatever the resolver derives
            ' from the current text.
            Return _symbolResolver.Context
        End Get
    End Property

    ''' <summary>
    ''' Выравнивание по горизонтали
    ''' </summary>
    ''' <value>выравнивание по горизонтали</value>
    ''' <returns>выравнивание по горизонтали</returns>
    Public Property Justification As StringAlignment
        Get
            Return _format.Alignment
        End Get
        Set(value As StringAlignment)
            ' Horizontal alignment is held in the StringFormat itself, so the format used for
            ' drawing always matches this property.
            If _format.Alignment = value Then Return
            _format.Alignment = value
            OnPropertyChanged(JUSTIFICATION_PROPERTY_IDENTIFIER)
        End Set
    End Property

    ''' <summary>
    ''' Выравнивание по вертикали
    ''' </summary>
    ''' <value>Выравнивание по вертикали</value>
    ''' <returns>Выравнивание по вертикали</returns>
    Public Property VerticalAlignment As VisualStyles.VerticalAlignment
        Get
            Return _verticalAlignment
        End Get
        Set(value As VisualStyles.VerticalAlignment)
            If value = _verticalAlignment Then Return
            _verticalAlignment = value
            OnPropertyChanged(VERTICAL_ALIGNMENT_PROPERTY_IDENTIFIER)
        End Set
    End Property

    ''' <summary>
    ''' Текст
    ''' </summary>
    ''' <value>Строка текста</value>
    ''' <returns>Строка текста</returns>
    <Editor(GetType(MultilineStringEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property Text As String
        Get
            Return _symbolResolver.Text
        End Get
        Set(value As String)
            ' String.Equals treats two Nothing values as equal but Nothing and an empty string as
            ' different, so the latter still counts as a change.
            If String.Equals(_symbolResolver.Text, value) Then Return

            ' The old context is captured before the text is replaced so the comparison afterwards
            ' can tell whether the new text changed the context; if it did, assignContext runs and
            ' Context is notified before Text.
            Dim currentItemContext = _symbolResolver.Context
            _symbolResolver.Text = value

            If _symbolResolver.Context <> currentItemContext Then
                assignContext()
                OnPropertyChanged(CONTEXT_PROPERTY_IDENTIFIER)
            End If
            OnPropertyChanged(TEXT_PROPERTY_IDENTIFIER)
        End Set
    End Property


    ''' <summary>
    ''' Цвет текста
    ''' </summary>
    ''' <value>Цвет</value>
    ''' <returns>Цвет</returns>
    Public Property TextColor As Color
        Get
            Return _textColor
        End Get
        Set(value As System.Drawing.Color)
            If _textColor = value Then Return
            _textColor = value
            OnPropertyChanged(TEXT_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    ''' <summary>
    ''' Шрифт
    ''' </summary>
    ''' <value>Шрифт</value>
    ''' <returns>Шрифт</returns>
    Public Property Font As Font
        Get
            Return _font
        End Get
        Set(value As Font)
            ' The comparison is by reference, so a different Font instance with identical family
            ' and size still counts as a change and raises a notification.
            If _font Is value Then Return
            _font = value
            OnPropertyChanged(FONT_PROPERTY_IDENTIFIER)
        End Set
    End Property

    ''' <summary>
    ''' Base settings are added first; the text-related entries share the str_Text1 category while
    ''' rotation gets its own category.
    ''' </summary>
    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()

        Dim psJustification = New PropertySettings(JUSTIFICATION_PROPERTY_IDENTIFIER)
        psJustification.DisplayName = My.Resources.UI_Strings.str_Justification
        psJustification.Category = My.Resources.UI_Strings.str_Text1
        _propertySettingsList.Add(psJustification)


        Dim verticalJustify = New PropertySettings(VERTICAL_ALIGNMENT_PROPERTY_IDENTIFIER)
        verticalJustify.DisplayName = My.Resources.UI_Strings.str_Vertical_Alignment
        verticalJustify.Category = My.Resources.UI_Strings.str_Text1
        _propertySettingsList.Add(verticalJustify)

        Dim psText = New PropertySettings(TEXT_PROPERTY_IDENTIFIER)
        psText.DisplayName = My.Resources.UI_Strings.str_Text1
        psText.Category = My.Resources.UI_Strings.str_Text1

        _propertySettingsList.Add(psText)

        Dim psTextColor = New PropertySettings(TEXT_COLOR_PROPERTY_IDENTIFIER)
        psTextColor.DisplayName = My.Resources.UI_Strings.str_Text_Color
        psTextColor.Category = My.Resources.UI_Strings.str_Text1
        _propertySettingsList.Add(psTextColor)

        Dim pF = New PropertySettings(FONT_PROPERTY_IDENTIFIER)
        pF.DisplayName = My.Resources.UI_Strings.str_Font
        pF.Category = My.Resources.UI_Strings.str_Text1
        _propertySettingsList.Add(pF)

        Dim psRotation = New PropertySettings(ROTATION_PROPERTY_IDENTIFIER)
        psRotation.DisplayName = My.Resources.UI_Strings.str_Rotation
        psRotation.Category = My.Resources.UI_Strings.str_Rotation
        _propertySettingsList.Add(psRotation)

    End Sub

    ''' <summary>
    ''' Прочесть объект из потока
    ''' </summary>
    ''' <param name="inputStream">Объект потока</param>
    Public Overrides Sub ReadFromStream(inputStream As System.IO.Stream)
        MyBase.ReadFromStream(inputStream)
        Dim br = New BinaryReader(inputStream)

        ' The version is read immediately after the base data and passed to CheckVersion with the
        ' current version and type name before any field is read.
        Dim version = br.ReadInt32()
        VersionHelpers.CheckVersion(CURRENT_VERSION, version, Me.GetType().Name)

        If version >= 1 Then
            _format = New StringFormat()
            _format.Alignment = CType(br.ReadInt32(), StringAlignment)

            ' A new resolver replaces the constructor's one, so values forwarded to the old
            ' resolver (page values, context objects) are not copied onto it.
            _symbolResolver = New SymbolResolver(False)
            _symbolResolver.Text = br.ReadString

            ' Field order must mirror writeToStream exactly: alignment as Int32, text, colour,
            ' font, then rotation and vertical alignment.
            _textColor = br.ReadColor()

            _font = br.ReadFont
        End If

        If version >= 2 Then
            _rotation = br.ReadSingle()
        End If

        If version >= 3 Then
            _verticalAlignment = DirectCast(br.ReadInt32(), VisualStyles.VerticalAlignment)
        End If
    End Sub

    ''' <summary>
    ''' Сохранить объект в потоке
    ''' </summary>
    ''' <param name="outputStream">Объект потока</param>
    Public Overrides Sub writeToStream(outputStream As System.IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)

        MyBase.writeToStream(outputStream, saveAsReleaseVersion)

        Dim bw = New BinaryWriter(outputStream)

        ' All fields of the current version are always written; saveAsReleaseVersion is only
        ' passed on to the base class.
        bw.Write(CURRENT_VERSION)

        'для устойчивости создаём объекты в случае null
        If _format Is Nothing Then _format = New StringFormat
        ' The null guards replace missing objects with defaults in the item's own fields, so every
        ' record written contains every field.
        bw.Write(CInt(_format.Alignment))

        If _symbolResolver Is Nothing Then
            _symbolResolver = New SymbolResolver(False)
        End If
        If _symbolResolver.Text Is Nothing Then
            _symbolResolver.Text = String.Empty
        End If
        ' BinaryWriter writes the string with a length prefix, which is what ReadString expects
        ' when loading.
        bw.Write(_symbolResolver.Text)

        'Первая версия: цвет текста.
        bw.Write(_textColor)

        'Первая версия: шрифт.
        If _font Is Nothing Then
            _font = New Font("Arial", 10.0F)
        End If
        bw.Write(_font)

        'Вторая версия: поворот
        bw.Write(_rotation)

        'Третья версия: выравнивание по вертикали
        bw.Write(CInt(_verticalAlignment))

        ' The writer is flushed but not disposed, because disposing a BinaryWriter would also
        ' close the caller's stream, which the caller may still use.
        bw.Flush()

    End Sub

    Protected Overrides Sub ContextChanged()
        MyBase.ContextChanged()
        ' After the base class updates its context fields, the same objects are copied to the
        ' resolver.
        _symbolResolver.Project = _project
        _symbolResolver.Scenario = _scenario
        _symbolResolver.RingSet = _ringSet
        _symbolResolver.RingEntity = _ring
        _symbolResolver.Blast = _blast

    End Sub

    Public Overrides Sub Draw(ByVal g As Graphics)

        ' Moving the origin to the rectangle's centre makes the rotation turn about the centre;
        ' GDI+ rotates clockwise for positive angles, so the negated angle turns positive
        ' rotations counterclockwise. For location (100,50) and size 200x40 the origin moves to
        ' (200,70).
        g.TranslateTransform(Location.X + Size.Width / 2, Location.Y + Size.Height / 2)
        g.RotateTransform(-_rotation)


        ' Background and border are drawn after the rotation, so they turn together with the text.
        DrawBackground_CenterOrigin(g)
        DrawBorderAtOrigin_CenterOrigin(g)
        'draw the text

        Using textBrush = New SolidBrush(_textColor)
            If _symbolResolver IsNot Nothing Then
                If Not String.IsNullOrEmpty(_symbolResolver.Text) Then
                    ' The scaled font is a new instance, which is why it is disposed right after
                    ' drawing.
                    Dim drawFont = ScaledFont()

                    ' Measuring with the box size as layout area wraps the text as DrawString
                    ' will, giving the height used for vertical alignment.
                    Dim stringSize = g.MeasureString(_symbolResolver.ParsedText, drawFont, Size, _format)
                    g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
                    ' startY begins at the box's top edge; for a 40-high box and a 16-high text it
                    ' is -20 for Top, -8 for Center and 4 for Bottom. Text taller than the box
                    ' gives a negative offset and extends above it.
                    Dim startY = Size.Height / -2.0F

                    If _verticalAlignment = VisualStyles.VerticalAlignment.Bottom Then
                        startY += Size.Height - stringSize.Height
                    ElseIf _verticalAlignment = VisualStyles.VerticalAlignment.Center Then
                        startY += (Size.Height - stringSize.Height) / 2
                    End If

                    ' The layout rectangle spans the full box width from its left edge and only
                    ' the measured text height from startY.
                    g.DrawString(_symbolResolver.ParsedText, drawFont, textBrush, New RectangleF(New PointF(-_size.Width / 2, startY), New SizeF(Size.Width, stringSize.Height)), _format)
                    drawFont.Dispose()
                End If
            End If
        End Using

        ' The transforms are undone in reverse order, rotation first, so the Graphics returns to
        ' its earlier origin for the next item.
        g.RotateTransform(_rotation)

        g.TranslateTransform(-Location.X - Size.Width / 2, -Location.Y - Size.Height / 2)
    End Sub

    Public Overrides ReadOnly Property ItemName As String
        Get
            ' The same resource string serves as the item's name and as the category of its text
            ' settings.
            Return My.Resources.UI_Strings.str_Text1
        End Get
    End Property

    Private Function ScaledFont() As Font
        ' Only the size is scaled; family, style, unit and GDI settings are copied, so a 10-point
        ' font with factor 0.5 is drawn at 5 points.
        Return New Font(Font.FontFamily, Font.Size * _fontScale, Font.Style, Font.Unit, Font.GdiCharSet, Font.GdiVerticalFont)
    End Function

    Public Sub ScaleFont(factor As Single) Implements IDrawsStringItem.ScaleFont
        ' The factor is only stored: it raises no notification, is not written to the stream, and
        ' takes effect at the next Draw.
        _fontScale = factor
    End Sub

End Class
