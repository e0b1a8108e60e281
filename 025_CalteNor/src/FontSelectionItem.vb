''' <summary>
''' Shows a font family picker and a font size picker side by side in a DotNetBar container, and
''' keeps the current choice in two properties that raise change events. Setup sizes the container,
''' adds a 3-pixel spacer, fills both combo boxes, and then adds them as sub-items, so the combo box
''' fields must already exist when it runs. A picked family or a typed size reaches the property
''' setters through the handlers. The setters store the value, sync the combo box and raise the
''' event. License validation runs once, in the shared constructor, before any instance is created.
''' </summary>
<System.ComponentModel.LicenseProvider(GetType(DevComponents.DotNetBar.DotNetBarLicenseProvider))> _
Public Class FontSelectionItem
    Inherits DevComponents.DotNetBar.ItemContainer

    Public Event SelectedFontSizeChanged(sender As Object)
    Public Event SelectedFontFamilyChanged(sender As Object)

    Private FontFamilyComboBoxItem As DevComponents.DotNetBar.ComboBoxItem
    Private FontSizeComboBoxItem As DevComponents.DotNetBar.ComboBoxItem
    Private CommonFontSizes As List(Of Single)

    Shared Sub New()
        System.ComponentModel.LicenseManager.Validate(GetType(FontSelectionItem))
    End Sub

    ''' <summary>
    ''' Starts at 0, so the first assignment of any size of 0.01 or more counts as a change.
    ''' </summary>
    Dim currentFontSize As Single

    Public Property SelectedFontSize As Single
        Get
            Return currentFontSize
        End Get
        Set(value As Single)
            ' Sizes within 0.01 of the current one count as equal. For example, setting 12.004
            ' over 12 updates no text and raises no event. This is also why the text write below,
            ' which fires the text handlers that set the same value back, does not repeat.
            If Not (Math.Abs(currentFontSize - value) < 0.01) Then
                currentFontSize = value
                FontSizeComboBoxItem.Text = currentFontSize
                RaiseEvent SelectedFontSizeChanged(Me)
            End If
        End Set
    End Property

    Dim currentFontFamily As FontFamily

    Public Property SelectedFontFamily As FontFamily
        Get
            ' The first read falls back to the generic serif family through the setter, so a plain
            ' read can move the combo selection and raise SelectedFontFamilyChanged.
            If currentFontFamily Is Nothing Then
                Me.SelectedFontFamily = New FontFamily(System.Drawing.FontFamily.GenericSerif.Name)
            End If
            Return currentFontFamily
        End Get
        Set(value As FontFamily)
            If Not Object.Equals(currentFontFamily, value) Then
                currentFontFamily = value
                Dim buttonItem = TryCast(FontFamilyComboBoxItem.SelectedItem, DevComponents.DotNetBar.ButtonItem)
                ' Re-selects only when the combo does not already show a family with that name, so
                ' a change that comes from the combo itself leaves the index alone.
                If buttonItem Is Nothing OrElse DirectCast(buttonItem.Tag, FontFamily).Name <> SelectedFontFamily.Name Then
                    For Each item As Object In FontFamilyComboBoxItem.Items
                        ' Families are matched by name. If several items share a name, the last
                        ' one wins.
                        If DirectCast(DirectCast(item, DevComponents.DotNetBar.ButtonItem).Tag, FontFamily).Name = currentFontFamily.Name Then
                            FontFamilyComboBoxItem.SelectedIndex = FontFamilyComboBoxItem.Items.IndexOf(item)
                        End If
                    Next
                End If
                RaiseEvent SelectedFontFamilyChanged(Me)
            End If
        End Set
    End Property

    Public Sub Setup()
        MyBase.FixedSize = New Size(0, 30)
        VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        Me.SubItems.Add(New DevComponents.DotNetBar.ItemContainer() With {.FixedSize = New System.Drawing.Size(3, 0)})
        InitializeFontFamilyComboBox()
        InitializeFontSizeComboBox()
        MyBase.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {FontFamilyComboBoxItem, FontSizeComboBoxItem})
    End Sub

    Public Sub InitializeFontFamilyComboBox()
        FontFamilyComboBoxItem.Items.Clear()
        ' Adds one item per installed family, with the family kept in Tag. Reading
        ' SelectedFontFamily below can apply the serif default first.
        Dim families = FontFamily.Families
        For i = 0 To families.Length - 1
            Dim family As FontFamily = families(i)
            Dim buttonItem As New DevComponents.DotNetBar.ButtonItem(family.Name, family.Name) With {.Tag = family}
            FontFamilyComboBoxItem.Items.Add(buttonItem)
            If family.Name = SelectedFontFamily.Name Then
                FontFamilyComboBoxItem.SelectedItem = buttonItem
            End If
        Next
        AddHandler FontFamilyComboBoxItem.SelectedIndexChanged, AddressOf FontFamilyComboBoxItem_SelectedIndexChanged
    End Sub


    Public Sub InitializeFontSizeComboBox()
        FontSizeComboBoxItem.Items.Clear()

        For Each fontSize In CommonFontSizes
            Dim buttonItem As New DevComponents.DotNetBar.ButtonItem(fontSize.ToString(), fontSize.ToString()) With {.Tag = fontSize}
            FontSizeComboBoxItem.Items.Add(buttonItem)
            ' Preselects the listed size within 0.01 of the current one, using the same tolerance
            ' as the setter.
            If Math.Abs(fontSize - SelectedFontSize) < 0.01 Then
                FontSizeComboBoxItem.SelectedItem = buttonItem
            End If
        Next

        AddHandler Me.FontSizeComboBoxItem.LostFocus, AddressOf FontSizeComboBoxEx_LostFocus
        AddHandler Me.FontSizeComboBoxItem.TextChanged, AddressOf FontSizeComboBoxEx_TextChanged
        AddHandler FontSizeComboBoxItem.ComboBoxTextChanged, AddressOf FontSizeComboBoxItem_ComboBoxTextChanged

    End Sub

    ''' <summary>
    ''' Turns a pick in the list into a SelectedFontFamily assignment. The setter then skips
    ''' re-selecting, because the names already match.
    ''' </summary>
    Private Sub FontFamilyComboBoxItem_SelectedIndexChanged(sender As Object, e As EventArgs)
        Dim buttonItem = TryCast(FontFamilyComboBoxItem.SelectedItem, DevComponents.DotNetBar.ButtonItem)
        If buttonItem IsNot Nothing Then
            SelectedFontFamily = DirectCast(buttonItem.Tag, FontFamily)
        End If
    End Sub

    Private Sub FontSizeComboBoxEx_LostFocus(sender As Object, e As EventArgs)
        Dim testValue As Single
        ' A failed parse leaves testValue at 0, which the check below rejects. So "abc" and "0.5"
        ' are ignored, while "10.5" is applied.
        Single.TryParse(FontSizeComboBoxItem.Text, testValue)
        If testValue >= 1.0F Then
            SelectedFontSize = testValue
        End If
    End Sub

    ''' <summary>
    ''' Applies the same parse and minimum of 1 on every text change, so valid sizes take effect
    ''' while typing.
    ''' </summary>
    Private Sub FontSizeComboBoxEx_TextChanged(sender As Object, e As EventArgs)
        Dim testValue As Single
        Single.TryParse(FontSizeComboBoxItem.Text, testValue)
        If testValue >= 1.0F Then
            SelectedFontSize = testValue
        End If
    End Sub

    ''' <summary>
    ''' Repeats the rule for the combo box's own text event. Repeated values stop at the setter's
    ''' 0.01 check.
    ''' </summary>
    Private Sub FontSizeComboBoxItem_ComboBoxTextChanged(sender As Object, e As EventArgs)
        Dim testValue As Single
        Single.TryParse(FontSizeComboBoxItem.Text, testValue)
        If testValue >= 1.0F Then
            SelectedFontSize = testValue
        End If
    End Sub

End Class
