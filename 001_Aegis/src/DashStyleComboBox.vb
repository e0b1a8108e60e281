' Shows a list of DashStyle names with each entry drawn as a sample line, and drawn as plain text
' when its name does not parse to a style. When m_DashStyleList is set, OnDropDown rebuilds the
' items from it and can put the "None" entry first. A change of selection is turned into a
' nullable DashStyle by ParseStyle and raised as DashStyleSelected. Drawing, the event and
' SelectedDashStyle all go through ParseStyle, so what "None" means depends on AllowNullDash at
' the moment of each call.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports DevComponents.DotNetBar

<Designer(GetType(MyDashStyleControl))>
Public Class DashStyleComboBox
    Inherits DevComponents.DotNetBar.Controls.ComboBoxEx


    Private m_DashStyleList As List(Of String)
    Private superEditItemPadding As Integer
    Private m_AllowNullDash As Boolean
    Private Const SolidLineName As String = "None"

    Public Event DashStyleSelected(ByVal hatch As DashStyle?)

    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)

        Dim text As String
        Dim brush As Brush

        MyBase.OnDrawItem(e)
        e.DrawBackground()

        ' A negative index means there is no item to draw, so only the background is painted.
        If (e.Index < 0) Then
            Return
        End If

        text = MyBase.Items(e.Index).ToString

        Dim style As DashStyle? = ParseStyle(text)

        ' Insets the item bounds by ItemPadding on every side; with bounds (0,20,100,16) and
        ' padding 2 this gives (2,22,96,12), and the sample line runs at y = 22 + 12\2 = 28.
        Dim rect = New Drawing.Rectangle(e.Bounds.X + Me.ItemPadding,
                                            e.Bounds.Top + Me.ItemPadding,
                                            e.Bounds.Width - 2 * Me.ItemPadding,
                                        e.Bounds.Height - 2 * Me.ItemPadding)

        If style.HasValue Then
            Dim p = New Drawing.Pen(Color.Black, 2)

            p.DashStyle = style.Value
            Using pen As Pen = p
                e.Graphics.DrawLine(pen, rect.X, rect.Y + rect.Height \ 2,
                                    rect.X + rect.Width, rect.Y + rect.Height \ 2)
            End Using
        Else
            ' Reached when ParseStyle returns Nothing, either for "None" while AllowNullDash is on
            ' or for a name that is not a style; the text starts at x = 5 and is centred
            ' vertically in the bounds.
            brush = New SolidBrush(Color.Black)
            Try
                e.Graphics.DrawString(text, Me.Font, brush,
                                          5,
                                          (e.Bounds.Height - Me.Font.Height) \ 2 + e.Bounds.Top)
            Finally
                If brush IsNot Nothing Then
                    brush.Dispose()
                End If
            End Try
        End If
    End Sub

    Protected Overrides Sub OnDropDown(ByVal e As EventArgs)

        If Me.m_DashStyleList IsNot Nothing Then

            ' "None" is removed and then put back at index 0 only if AllowNullDash is currently
            ' true, so it never appears twice and follows the present setting.
            If Me.Items.Contains(SolidLineName) Then
                Me.Items.Remove(SolidLineName)
            End If

            If Me.m_AllowNullDash Then
                Me.Items.Insert(0, SolidLineName)
            End If
            For Each style As String In Me.m_DashStyleList
                ' Custom and any name already in the list are skipped, so repeated drop-downs add
                ' no duplicates.
                If style = DashStyle.Custom.ToString OrElse Me.Items.Contains(style) Then

                Else
                    Me.Items.Add(style)
                End If
            Next
        End If
        MyBase.OnDropDown(e)

    End Sub

    Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)

        MyBase.OnSelectedIndexChanged(e)

        ' With no selection, Nothing is passed on, and ParseStyle turns it into Nothing or Solid
        ' depending on AllowNullDash.
        Dim ds As DashStyle? = ParseStyle(If(Me.SelectedItem Is Nothing, Nothing, Me.SelectedItem.ToString))
        RaiseEvent DashStyleSelected(ds)

    End Sub
    Public Property AllowNullDash As Boolean
        Get
            Return m_AllowNullDash
        End Get
        Set(ByVal value As Boolean)

            If m_AllowNullDash <> value Then
                m_AllowNullDash = value
            End If

        End Set
    End Property
    Public Property SelectedDashStyle() As DashStyle?
        Get

            If Me.SelectedItem Is Nothing Then
                Return Nothing
            End If

            Return ParseStyle(Me.SelectedItem.ToString)
        End Get
        Set(ByVal value As DashStyle?)

            ' Nothing maps to the "None" name; a value not yet in the list is inserted at the top
            ' so it can be selected.
            Dim strValue As String = If(value.HasValue = False, SolidLineName, [Enum].GetName(GetType(DashStyle), value))

            If Me.Items.Contains(strValue) Then

                Me.SelectedItem = strValue
            Else

                Me.Items.Insert(0, strValue)
                Me.SelectedItem = strValue
            End If

        End Set
    End Property
    Public Property ItemPadding As Integer
        Get

            Return superEditItemPadding
        End Get
        Set(ByVal value As Integer)

            ' Negative values and unchanged values are ignored; Invalidate repaints the items with
            ' the new inset.
            If superEditItemPadding <> value AndAlso value >= 0 Then

                superEditItemPadding = value

                Me.Invalidate()
            End If

        End Set
    End Property
    Private Function ParseStyle(ByVal text As String) As DashStyle?

        ' Null or "None" gives Nothing only when AllowNullDash is on, and Solid otherwise; any
        ' other text that TryParse rejects also gives Nothing.
        If text Is Nothing OrElse String.Equals(text, SolidLineName) Then
            If Me.m_AllowNullDash AndAlso (text Is Nothing OrElse String.Equals(text, SolidLineName)) Then
                Return Nothing

            End If
            Return DashStyle.Solid
        End If

        Dim result As DashStyle
        If [Enum].TryParse(Of System.Drawing.Drawing2D.DashStyle)(text, result) Then
            Return result
        Else
            Return Nothing

        End If

    End Function
End Class
