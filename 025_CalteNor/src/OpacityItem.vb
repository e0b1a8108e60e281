''' <summary>
''' A DotNetBar button whose drop-down lets the user choose the opacity of a color, either by
''' picking one of ten preset rows from 10% to 100% or by typing a percentage and pressing Enter.
''' Each preset row shows a swatch of the color at that opacity. Both property setters fold the
''' current alpha into the stored color and then rebuild the whole drop-down, so the swatches, the
''' checked row and the text box match the latest values. Swatch clicks and the text box both feed
''' into SelectedAlpha, which is the only place SelectedOpacityChanged is raised.
''' </summary>
Public Class OpacityItem
    Inherits DevComponents.DotNetBar.ButtonItem

    Public Event SelectedOpacityChanged(sender As OpacityItem)

    Private _SelectedColor As Color

    ''' <summary>
    ''' Gets or sets the currently selected color.
    ''' </summary>
    Public Property SelectedColor() As System.Drawing.Color
        Get
            Return _SelectedColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            ' The alpha of the incoming value is replaced by _SelectedAlpha, so setting a color
            ' never changes the opacity and never raises SelectedOpacityChanged.
            If Not _SelectedColor = value Then
                _SelectedColor = Color.FromArgb(_SelectedAlpha, value)
                InitializeTransparentMenu()
            End If
        End Set
    End Property

    Private _SelectedAlpha As Byte
    ''' <summary>
    ''' Gets or sets the current alpha value.
    ''' </summary>
    Public Property SelectedAlpha() As Byte
        Get
            Return _SelectedAlpha
        End Get
        Set(ByVal value As Byte)
            If Not _SelectedAlpha = value Then
                _SelectedAlpha = value
                ' Reapplies the new alpha to the stored RGB so that SelectedColor.A always equals
                ' SelectedAlpha. The menu is rebuilt before the event fires.
                _SelectedColor = Color.FromArgb(_SelectedAlpha, _SelectedColor)
                InitializeTransparentMenu()
                RaiseEvent SelectedOpacityChanged(Me)
            End If
        End Set
    End Property

    Private Sub InitializeTransparentMenu()
        Dim transparentItem As DevComponents.DotNetBar.ButtonItem, percentTextBox As DevComponents.DotNetBar.TextBoxItem
        Dim nFormat As UUBase.Common.Math.Rounding
        ' Each rebuild creates new swatch bitmaps, so the previous ones are disposed before the
        ' items are cleared. Only images on ButtonItems one level inside each row container are
        ' reached.
        For Each oldRow As DevComponents.DotNetBar.BaseItem In Me.SubItems
            For Each oldChild As DevComponents.DotNetBar.BaseItem In oldRow.SubItems
                Dim oldButton As DevComponents.DotNetBar.ButtonItem = TryCast(oldChild, DevComponents.DotNetBar.ButtonItem)
                If oldButton IsNot Nothing AndAlso oldButton.Image IsNot Nothing Then
                    Dim oldImage As System.Drawing.Image = oldButton.Image
                    oldButton.Image = Nothing
                    oldImage.Dispose()
                End If
            Next
        Next
        Me.SubItems.Clear()
        nFormat = New Global.UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.Any, 1)
        ' The opacity label is widened for Japanese (100) and Chinese (80) UI cultures. All other
        ' cultures use 50.
        Dim textBoxWidth As Integer = 50
        If System.Globalization.CultureInfo.CurrentUICulture.TwoLetterISOLanguageName = "ja" Then
            textBoxWidth += 50
        Else
            If System.Globalization.CultureInfo.CurrentUICulture.TwoLetterISOLanguageName = "zh" Then
                textBoxWidth += 30
            End If
        End If
        Dim tempItem As DevComponents.DotNetBar.ItemContainer
        ' Produces ten preset rows for i = 10, 20, …, 100.
        For i As Double = 10 To 100 Step 10
            tempItem = New DevComponents.DotNetBar.ItemContainer()
            tempItem.ItemSpacing = 2
            tempItem.FixedSize = New Size(200, 25)
            tempItem.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
            Dim labelItem As New DevComponents.DotNetBar.LabelItem
            labelItem.Text = String.Format(My.Resources.Strings.str_TransparentPercentage, i)
            labelItem.Width = 50
            labelItem.TextAlignment = StringAlignment.Far

            ' The percentage is scaled to a byte, so i = 20 gives 0.2 × 255 = 51 and i = 100 gives
            ' 255.
            Dim transparentAlpha As Byte = CByte(i / 100 * 255)
            transparentItem = New DevComponents.DotNetBar.ButtonItem()
            transparentItem.Image = GetTransparentImage(transparentAlpha, _SelectedColor, 135, 15)
            ' A row is checked only when the stored alpha equals this preset's byte exactly. A
            ' typed value such as 33% therefore checks no row.
            transparentItem.Checked = _SelectedColor.A = transparentAlpha

            ' The Tag carries the alpha byte that TransparentItemClicked reads back.
            transparentItem.Tag = transparentAlpha
            AddHandler transparentItem.Click, AddressOf TransparentItemClicked
            tempItem.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() _
                {labelItem, transparentItem})
            SubItems.Add(tempItem)
        Next


        Dim transparentFieldItem As DevComponents.DotNetBar.ItemContainer = New DevComponents.DotNetBar.ItemContainer()
        transparentFieldItem.ItemSpacing = 2
        transparentFieldItem.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        transparentFieldItem.FixedSize = New Size(200, 25)
        transparentFieldItem.BeginGroup = True

        Dim percentLabel As New DevComponents.DotNetBar.LabelItem
        percentLabel.Text = My.Resources.Strings.str_Opacity
        percentLabel.Width = textBoxWidth
        percentLabel.TextAlignment = StringAlignment.Far
        transparentFieldItem.SubItems.Add(percentLabel)

        percentTextBox = New DevComponents.DotNetBar.TextBoxItem()
        percentTextBox.TextBoxWidth = 40
        ' Shows the current alpha as a percentage rounded by the one-place Rounding formatter, so
        ' an alpha of 51 displays as 20.
        percentTextBox.Text = nFormat.RoundToString(_SelectedColor.A / 255 * 100)
        AddHandler percentTextBox.KeyUp, AddressOf TransparentEnterPressed
        transparentFieldItem.SubItems.Add(percentTextBox)

        transparentFieldItem.SubItems.Add(New DevComponents.DotNetBar.LabelItem("%", "%"))
        SubItems.Add(transparentFieldItem)
    End Sub

    Private Function GetTransparentImage(ByVal alpha As Byte, ByVal c As System.Drawing.Color, ByVal width As Integer, ByVal height As Integer) As System.Drawing.Image
        Dim img As Bitmap = New Bitmap(width, height)
        Using g As Graphics = Graphics.FromImage(img)
            ' Fills the whole bitmap with the color at the given alpha. The caller owns the
            ' bitmap, and InitializeTransparentMenu disposes it on the next rebuild.
            Using checkBrush As New SolidBrush(Color.FromArgb(alpha, c.R, c.G, c.B))
                g.FillRectangle(checkBrush, 0, 0, width, height)
            End Using
        End Using
        Return img
    End Function

    Public Sub TransparentItemClicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim btn As DevComponents.DotNetBar.ButtonItem
        btn = TryCast(sender, DevComponents.DotNetBar.ButtonItem)
        If Not btn Is Nothing Then
            Dim btnTag As Object = btn.Tag
            ' Only Byte tags are applied, so any other sender or tag is ignored.
            If TypeOf btnTag Is Byte Then
                Me.SelectedAlpha = DirectCast(btnTag, Byte)
            End If
        End If
    End Sub


    Public Sub TransparentEnterPressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim txtbox As DevComponents.DotNetBar.TextBoxItem
        txtbox = TryCast(sender, DevComponents.DotNetBar.TextBoxItem)

        ' Only the Enter key commits a value. The parent popup is closed before the value is
        ' applied.
        If Not txtbox Is Nothing AndAlso e.KeyCode = Keys.Enter Then
            Dim p As DevComponents.DotNetBar.ButtonItem = TryCast(Parent, DevComponents.DotNetBar.ButtonItem)
            If Not p Is Nothing Then
                p.ClosePopup()
            End If
            TransparentValueChanged(txtbox)
        End If

    End Sub


    Public Sub TransparentValueChanged(ByVal tItem As DevComponents.DotNetBar.TextBoxItem)
        Dim intTrans As Double
        If Not tItem Is Nothing Then
            intTrans = Double.NaN
            ' Parsing uses the current culture. Negative values and values above 100 exit without
            ' changing either the alpha or the text, while unparsable text is reset to the current
            ' percentage.
            If Double.TryParse(tItem.Text, intTrans) Then
                If intTrans < 0 Then Exit Sub
            Else
                Dim nFormatSmaller As New Global.UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.Any, 1)
                tItem.Text = nFormatSmaller.RoundToString(SelectedColor.A / 255 * 100)
                Exit Sub
            End If
            If intTrans > 100 Then Exit Sub
            ' Typing 40 gives 0.4 × 255 = 102. If that equals the current alpha, the setter does
            ' nothing, so the menu is not rebuilt and no event is raised.
            SelectedAlpha = CByte(intTrans / 100 * 255)
        End If
    End Sub
End Class
