' Draws a report item as an optional solid background fill with its border painted over it, and
' stores the fill colour in a versioned binary section after the base item's data. The stream
' constructor runs the default constructor first, so the colour starts transparent, and then reads
' the base data followed by this section. writeToStream and ReadFromStream must keep the same
' order of fields.
Imports calmeZo.Utilities.Serialization.Binary

Public Class RectangleItem
    Inherits BorderReportItem

    Public Sub New()
        _backgroundColor = Color.Transparent
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As System.IO.Stream)
        ' Sets the transparent default before ReadFromStream overwrites it.
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    Public Const BACKGROUND_COLOR_PROPERTY_IDENTIFIER = "BackgroundColor"
    Protected _backgroundColor As System.Drawing.Color
    Public Property BackgroundColor As System.Drawing.Color
        Get
            Return _backgroundColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            ' Assigning an equal colour raises no change notification.
            If _backgroundColor <> value Then
                _backgroundColor = value
                OnPropertyChanged(BACKGROUND_COLOR_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()

        Dim BackgroundColorPropertySetting = New DevComponents.DotNetBar.PropertySettings(BACKGROUND_COLOR_PROPERTY_IDENTIFIER)
        BackgroundColorPropertySetting.DisplayName = My.Resources.UI_Strings.str_Background_Color
        BackgroundColorPropertySetting.Description = My.Resources.UI_Strings.str_The_report_item_background_color
        BackgroundColorPropertySetting.Category = My.Resources.UI_Strings.str_Background
        ' Added after the base class settings, so this entry follows the inherited ones in the
        ' list.
        _propertySettingsList.Add(BackgroundColorPropertySetting)
    End Sub

    Overrides Sub Draw(g As System.Drawing.Graphics)
        ' The background is drawn first so that the border is painted on top of the fill.
        DrawBackground(g)
        DrawBorder(g)
    End Sub

    Protected Sub DrawBackground(g As System.Drawing.Graphics)
        ' A transparent colour skips creating a brush and filling.
        If _backgroundColor <> System.Drawing.Color.Transparent Then
            Using backgroundBrush = New System.Drawing.SolidBrush(_backgroundColor)
                g.FillRectangle(backgroundBrush, New System.Drawing.Rectangle(_location, _size))
            End Using
        End If
    End Sub

    Protected Sub DrawBackground_CenterOrigin(g As System.Drawing.Graphics)
        If _backgroundColor <> System.Drawing.Color.Transparent Then
            Using backgroundBrush = New System.Drawing.SolidBrush(_backgroundColor)
                ' Fills a rectangle centred on the origin, which assumes the Graphics is already
                ' translated to the item's centre; for example, size 100x40 fills from (-50,-20).
                ' CInt rounds halves to even, so a width of 5 gives -2.
                g.FillRectangle(backgroundBrush, New System.Drawing.Rectangle(New System.Drawing.Point(-CInt(_size.Width / 2), -CInt(_size.Height / 2)), _size))
            End Using
        End If
    End Sub

    Overrides Sub writeToStream(outputStream As System.IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)
        Dim wr = New System.IO.BinaryWriter(outputStream)
        ' The version is written before the colour, and ReadFromStream accepts only version 1.
        Dim rectangleItemPersistenceVersion As Int32 = 1
        wr.Write(rectangleItemPersistenceVersion)
        'BackgroundColor: New in V1.0.201024
        wr.Write(_backgroundColor)
        wr.Flush()
    End Sub

    Overrides Sub ReadFromStream(inputStream As System.IO.Stream)
        MyBase.ReadFromStream(inputStream)
        Dim br As System.IO.BinaryReader = New System.IO.BinaryReader(inputStream)
        Dim rectangleItemPersistenceVersion As Int32 = br.ReadInt32()
        If rectangleItemPersistenceVersion = 1 Then
            'BackgroundColor: New in V1.0.201024
            Me.BackgroundColor = br.ReadColor()
        Else
            Throw New Exception(My.Resources.UI_Strings.txtMalformedReportFileSection)
        End If
    End Sub

    Overrides ReadOnly Property ItemName() As String
        Get
            Return My.Resources.UI_Strings.str_Rectangle_Item
        End Get
    End Property

End Class
