''' <summary>
''' A report image item that starts empty or is read from a stream, tags each assigned image with
''' itself, and draws a centered prompt with a border until an image is present.
''' </summary>
Public Class CadImageItem
    Inherits ImageReportItem

    ''' <summary>An empty image, filled by a screen capture.</summary>
    Public Sub New()
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        ' Runs the empty constructor first, so the stream's contents are applied to an item
        ' already in its default state.
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    <System.ComponentModel.Browsable(False)>
    Public Overrides Property Image As Image
        Get
            Return MyBase.Image
        End Get
        Set(value As Image)
            MyBase.Image = value
            ' Nothing may be assigned, so the tag is set only when there is an image, which can
            ' then lead back to this item.
            If Not MyBase.Image Is Nothing Then
                MyBase.Image.Tag = Me
            End If
        End Set
    End Property

    Public Overrides Sub Draw(g As Graphics)
        ' With no image, the placeholder path returns early and the base drawing is skipped.
        If _image Is Nothing Then
            Using sf = New StringFormat, fnt = New Font(FontFamily.GenericMonospace, 10)
                sf.Alignment = StringAlignment.Center
                sf.LineAlignment = StringAlignment.Center

                g.DrawString(My.Resources.UI_Strings.str_Double_click_to_add_screen_capture, fnt, Brushes.Black, New RectangleF(_location, _size), sf)
            End Using

            DrawBorder(g)
            Return
        End If
        MyBase.Draw(g)
    End Sub

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_CAD_Image
        End Get
    End Property

End Class
