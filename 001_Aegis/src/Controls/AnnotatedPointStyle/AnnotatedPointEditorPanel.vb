' Fills the image combo box with the view model's stamp images and preselects the one whose SVG
' XML matches the point style's, appending a new black-colored image when none matches. Small and
' large image lists share positions, so item i shows image i. Setup must run before SelectedImage
' is read.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.Utils.Svg
Imports UUBase.SVG

Namespace Controls.AnnotatedPointStyle
Public Class AnnotatedPointEditorPanel
    Private ViewModel As AnnotatedPointEditorPanelViewModel
    Public Const PiSelectedImage As String = NameOf(SelectedImage)
    Public Sub Setup(style As UUBase.Common.ObjectStyles.PointStyle)
        'Setup Configuration here
        ViewModel = New AnnotatedPointEditorPanelViewModel(style)
        '------- Setup Selected Image
        Dim selectedIndex As Integer = -1
        ' Parsed once and compared node by node against each stamp's XML.
        Dim selectedSvgStampDoc As XDocument = XDocument.Parse(style.XmlData)
        ImageComboBoxEdit1.Properties.SmallImages = ViewModel.ImageCollection
        ImageComboBoxEdit1.Properties.LargeImages = ViewModel.LargeImageCollection
        For i As Integer = 0 To ViewModel.ImageCollection.Count - 1
            ImageComboBoxEdit1.Properties.Items.Add(New ImageComboBoxItem(String.Empty, i, i))
            Dim thisSvgStampDoc As XDocument = XDocument.Parse(DirectCast(ViewModel.ImageCollection(i).Tag, UUBase.SVG.SVGStamp).XMLString)
            If XNode.DeepEquals(selectedSvgStampDoc, thisSvgStampDoc) Then
                ' If several stamps match, the last match wins because the loop keeps overwriting.
                selectedIndex = i
            End If
        Next
        If selectedIndex = -1 Then
            'if not found, create a new svg and select the new svg
            Dim newSvgStamp As New SVGStamp(selectedSvgStampDoc)

            Dim newSvgImage = DevExpressExtensions.FromSvgStamp(newSvgStamp, Color.Black)
            newSvgImage.Tag = newSvgStamp
            ViewModel.ImageCollection.Add(newSvgImage)
            ViewModel.LargeImageCollection.Add(newSvgImage)
            ' The new image was appended last, so with five existing images its index is 5.
            Dim index As Integer = ViewModel.ImageCollection.Count - 1
            Me.ImageComboBoxEdit1.Properties.Items.Add(New ImageComboBoxItem(String.Empty, index, index))
            ImageComboBoxEdit1.SelectedIndex = index
        Else
            '--------Set the selected image index
            ImageComboBoxEdit1.SelectedIndex = selectedIndex
        End If
    End Sub

    Public ReadOnly Property SelectedImage As Svg.SvgDocument
        Get
            ' Needs Setup to have run and an item to be selected; index -1 fails the lookup.
            Return TryCast(ViewModel.ImageCollection(ImageComboBoxEdit1.SelectedIndex).Tag, SVGStamp).FullSVGDoc
        End Get
    End Property
End Class
End Namespace
