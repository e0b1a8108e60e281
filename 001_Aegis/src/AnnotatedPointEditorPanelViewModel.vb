''' <summary>
''' Holds a point style being edited, a colour copied from that style, and two SVG image collections
''' listing the stamp icons found in the project's SVG icon folder. The constructor stores the
''' style, copies its colour when a style is given, and then builds the icon collections. SetupIcons
''' renders each loaded file once in black and adds that same image to both collections, which
''' differ only in their 16 and 48 pixel image sizes. SetProperty and OnPropertyChanged supply the
''' PropertyChanged notification pattern.
''' </summary>
Public Class AnnotatedPointEditorPanelViewModel
    Implements ComponentModel.INotifyPropertyChanged

    Public Property ImageCollection As DevExpress.Utils.SvgImageCollection
    Public Property LargeImageCollection As DevExpress.Utils.SvgImageCollection

    Public Property Color As Color

    Public ReadOnly Property PointStyle As UUBase.Common.ObjectStyles.PointStyle

    ''' <summary>The editor of the style: its colour, and the icons the SVG folder holds to pick the stamp from.</summary>
    Public Sub New(style As UUBase.Common.ObjectStyles.PointStyle)
        PointStyle = style
        ' With a null style, Color keeps the structure's default value.
        If style IsNot Nothing Then Color = style.Color
        SetupIcons()
    End Sub

    Public Sub SetupIcons()
        Dim files = UUBase.SVG.SVGFactory.LoadSVGFilesFromFolder(ProjectConstants.SVGIconsPath, True)
        ImageCollection = New DevExpress.Utils.SvgImageCollection
        ImageCollection.ImageSize = New Size(16, 16)

        LargeImageCollection = New DevExpress.Utils.SvgImageCollection
        LargeImageCollection.ImageSize = New Size(48, 48)
        For Each file In files
            Dim img = file.FromSvgStamp(Color.Black)
            ' The tag keeps the source file on the image, so a picked icon can be traced back to
            ' its SVG.
            img.Tag = file
            ImageCollection.Add(String.Empty, img)
            LargeImageCollection.Add(String.Empty, img)
        Next
    End Sub

#Region "INotifyPropertyChanged"
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Protected Function SetProperty(Of T)(ByRef storage As T, value As T, <System.Runtime.CompilerServices.CallerMemberName> Optional propertyName As String = Nothing) As Boolean
        ' Object.Equals also handles Nothing on either side, so an unchanged value returns False
        ' and raises no event.
        If Object.Equals(storage, value) Then
            Return False
        End If

        storage = value
        OnPropertyChanged(propertyName)
        Return True
    End Function

    Protected Sub OnPropertyChanged(<System.Runtime.CompilerServices.CallerMemberName> Optional propertyName As String = Nothing)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
#End Region
End Class
