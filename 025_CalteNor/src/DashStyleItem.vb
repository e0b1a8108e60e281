' Builds a toolbar button whose dropdown shows a line preview for each dash style except Custom,
' with the selected one checked. Setting SelectedDashStyle rebuilds the dropdown and raises
' SelectedDashChanged. Clicking a preview sets the style again through that property.
Imports System.Drawing.Drawing2D

Public Class DashStyleItem
    Inherits DevComponents.DotNetBar.ButtonItem
    Public Event SelectedDashChanged(ByVal sender As Object)

    Dim m_SelectedDashStyle As DashStyle

    Public Property SelectedDashStyle() As DashStyle
        Get
            Return m_SelectedDashStyle
        End Get
        Set(ByVal value As DashStyle)
            ' Assigning the current value skips both the rebuild and the event. The field starts
            ' at Solid, so the dropdown stays empty until a different style is assigned.
            If m_SelectedDashStyle = value Then Exit Property
            m_SelectedDashStyle = value
            ' The list is rebuilt so the check mark moves to the new style.
            CreateSubItems()
            RaiseEvent SelectedDashChanged(Me)
        End Set
    End Property

    Private Sub CreateSubItems()
        SubItems.Clear()

        Dim dash As DashStyle
        For Each dash In [Enum].GetValues(GetType(DashStyle))
            If dash = DashStyle.Custom Then Continue For
            Dim cont_item As New DevComponents.DotNetBar.ItemContainer
            cont_item.ItemSpacing = 2
            cont_item.FixedSize = New Size(200, 22)
            cont_item.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
            cont_item.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center
            Dim item As New DevComponents.DotNetBar.ButtonItem
            item.Image = DashImage(dash, 190, 20)
            item.Checked = (SelectedDashStyle = dash)
            ' The Tag carries the style back to DashItemClicked.
            item.Tag = dash
            cont_item.SubItems.Add(item)
            AddHandler item.Click, AddressOf DashItemClicked
            Me.SubItems.Add(cont_item)

        Next dash
    End Sub

    Public Function DashImage(ByVal dash_style As DashStyle, ByVal width As Integer, ByVal height As Integer) As Image
        Dim bm As New Bitmap(width, height)
        Dim gr As Graphics = Graphics.FromImage(bm)

        Using pen As New Pen(Brushes.Black, 5)
            pen.DashStyle = dash_style
            ' The line is drawn at half height with integer division, so a height of 20 gives y =
            ' 10, running from x = 1 to width - 2 (188 for width 190).
            gr.DrawLine(pen, 1, height \ 2, width - 2, height \ 2)
        End Using
        gr.Dispose()

        Return bm
    End Function

    Public Sub DashItemClicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim btn_item As DevComponents.DotNetBar.ButtonItem = TryCast(sender, DevComponents.DotNetBar.ButtonItem)

        If btn_item IsNot Nothing AndAlso TypeOf btn_item.Tag Is DashStyle Then
            Dim dash As DashStyle = CType(btn_item.Tag, DashStyle)
            ' Going through the property means clicking the already selected style raises nothing.
            SelectedDashStyle = dash
        End If
    End Sub

End Class
