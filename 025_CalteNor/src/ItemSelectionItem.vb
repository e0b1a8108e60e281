' Provides DotNetBar menu buttons for picking values. A generic base keeps a list and a selected
' value, and rebuilds one checked sub-button per entry whenever either changes, raising
' PropertyChanged through SetProperty; subclasses only supply each entry's display text. A
' line-cap picker builds a preview sub-button for each LineCap and raises its own event when a
' click changes the choice. A button that ignores mouse-down and keys, and a gallery button
' showing an SVG stamp icon, complete the set.
Imports UUBase.SVG
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Runtime.CompilerServices

Public MustInherit Class ItemSelectionButtonItem(Of T)
    Inherits DevComponents.DotNetBar.ButtonItem
    Implements INotifyPropertyChanged

    Public Const PI_SELECTED_ITEM As String = "SelectedItem"
    Private _SelectedItem As T
    ''' <summary>
    ''' Gets or set selected item
    ''' </summary>
    Public Property SelectedItem As T
        Get
            Return _SelectedItem
        End Get
        Set(value As T)
            ' SetProperty compares with Object.Equals, so assigning the current value again
            ' neither raises PropertyChanged nor updates Text or rebuilds the submenu.
            If SetProperty(_SelectedItem, value) Then
                Me.Text = ItemName(_SelectedItem)
                ' Rebuilding is needed because each sub-button's Checked state is fixed when it is
                ' created.
                CreateButtonItems()
            End If
        End Set
    End Property

    Public Const PI_ITEMS As String = "Items"
    Private _Items As List(Of T)
    Public Property Items() As List(Of T)
        Get
            Return _Items
        End Get
        Set(list As List(Of T))
            ' List(Of T) keeps reference equality, so changing the same list in place and
            ' assigning it again does not rebuild the buttons.
            If SetProperty(_Items, list) Then
                CreateButtonItems()
            End If
        End Set
    End Property

    Protected MustOverride Function ItemName(ByVal item As T) As String

    Private Sub CreateButtonItems()
        ' Old buttons are cleared first, so a Nothing list leaves an empty submenu.
        Me.SubItems.Clear()
        If Items Is Nothing Then Return

        For Each item As T In Items
            Dim it_name As String = ItemName(item)
            ' The display text serves as both the name and the text, so items with equal names
            ' give buttons with equal names.
            Dim button As New DevComponents.DotNetBar.ButtonItem(it_name, it_name)
            ' Each For Each pass has its own item variable, so every button selects its own entry;
            ' the click sets SelectedItem, which rebuilds SubItems from inside the handler.
            AddHandler button.Click, Sub(s, e) SelectedItem = item
            ' Object.Equals also matches when both values are Nothing.
            button.Checked = Object.Equals(item, SelectedItem)
            Me.SubItems.Add(button)
        Next
    End Sub

#Region " Property Changed Th "

    Public Event PropertyChanged As PropertyChangedEventHandler _
        Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' CallerMemberName fills in the calling property's name, for example "SelectedItem", which
    ''' matches PI_SELECTED_ITEM.
    ''' </summary>
    Protected Function SetProperty(Of J)(ByRef storage As J, ByVal value As J,
                                <CallerMemberName> Optional ByVal propertyName As String = Nothing) As Boolean
        If Object.Equals(storage, value) Then
            Return False
        End If
        storage = value
        Me.OnPropertyChanged(propertyName)
        Return True

    End Function

    Protected Sub OnPropertyChanged(<CallerMemberName> Optional ByVal propertyName As String = Nothing)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
#End Region

End Class

Public Class LineCapItem
    Inherits DevComponents.DotNetBar.ButtonItem


#Region ""

    Public Event SelectedLineCapChanged(ByVal sender As Object)
    Private _SelectedLineCap As LineCap
    Public Property SelectedLineCap As LineCap
        Get
            Return _SelectedLineCap
        End Get
        Set(ByVal value As LineCap)
            ' Buttons are rebuilt before the event is raised, so handlers see the new check marks.
            If _SelectedLineCap <> value Then
                _SelectedLineCap = value
                CreateButtonItems()
                RaiseEvent SelectedLineCapChanged(Me)
            End If
        End Set
    End Property

    Private _IsStartCap As Boolean
    Public Property IsStartCap As Boolean
        Get
            Return _IsStartCap
        End Get
        Set(value As Boolean)
            ' The flag decides which end of the pen the previews cap, and whether the text and
            ' icon are for the start or the end cap.
            If _IsStartCap = value Then Exit Property
            _IsStartCap = value
            CreateButtonItems()
        End Set
    End Property
#End Region

#Region "Members"
    Private Sub CreateButtonItems()
        Me.SubItems.Clear()

        ' Nothing is built until a setter actually changes a value, so with the defaults Flat and
        ' False the submenu stays empty until then.
        For Each line_cap As LineCap In System.Enum.GetValues(GetType(LineCap))
            ' We cannot reconstruct the customized line cap only read from code
            If line_cap = LineCap.Custom Then Continue For

            ' A 190x20 preview sits centred in each fixed 200x22 container.
            Dim line_cap_container As New DevComponents.DotNetBar.ItemContainer() With {
                    .ItemSpacing = 2,
                    .FixedSize = New Size(200, 22),
                    .VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle,
                    .HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center}
            Dim btn As New DevComponents.DotNetBar.ButtonItem() With {
                    .Image = LineCapImage(line_cap, 190, 20),
                    .Checked = (Me.SelectedLineCap = line_cap)}
            btn.Tag = line_cap
            line_cap_container.SubItems.Add(btn)
            AddHandler btn.Click, AddressOf LineCapItemClicked

            Me.SubItems.Add(line_cap_container)
        Next

        Me.Text = If(Me.IsStartCap, My.Resources.Strings.str_Start_Line_Cap, My.Resources.Strings.str_End_Line_Cap)
        Me.Image = If(Me.IsStartCap, My.Resources.start_cap_16x16, My.Resources.end_cap_16x16)
    End Sub
    Public Function LineCapImage(ByVal line_cap As LineCap, ByVal width As Integer, ByVal height As Integer) As Image
        Dim bmp As New Bitmap(width, height)
        Using gfx As Graphics = Graphics.FromImage(bmp)
            Using line_pen = New Pen(Brushes.Black, 8)
                If IsStartCap Then
                    line_pen.StartCap = line_cap
                Else
                    line_pen.EndCap = line_cap
                End If

                ' For 190x20 the 8-pixel line runs from (10,10) to (180,10), leaving room on each
                ' side for the cap.
                gfx.DrawLine(line_pen, 10, height \ 2, width - 10, height \ 2)
            End Using
        End Using

        ' The caller receives and owns the new bitmap.
        Return bmp
    End Function

#Region "Event Handlers"
    Public Sub LineCapItemClicked(sender As Object, e As EventArgs)
        Dim button As DevComponents.DotNetBar.ButtonItem = TryCast(sender, DevComponents.DotNetBar.ButtonItem)
        If button Is Nothing Then Return

        ' The Tag check skips any sender whose Tag was not set to a LineCap.
        If TypeOf button.Tag Is LineCap Then
            Dim uuLineCap As LineCap = DirectCast(button.Tag, LineCap)
            Me.SelectedLineCap = uuLineCap
        End If
    End Sub
#End Region

#End Region
End Class

''' <summary>
''' The empty overrides do not call the base, so mouse-down and key presses do nothing and no popup
''' can open.
''' </summary>
Public Class NoPopupItem
    Inherits DevComponents.DotNetBar.ButtonItem
    Protected Overrides ReadOnly Property CanShowPopup As Boolean
        Get
            Return False
        End Get
    End Property
    Protected Overrides Sub ButtonMouseDown(e As MouseEventArgs)

    End Sub
    Public Overrides Sub InternalKeyDown(e As KeyEventArgs)
        ' Do nothing
    End Sub
End Class

Public Class SVGGalleryButtonItem
    Inherits DevComponents.DotNetBar.ButtonItem

#Region ""

    Public ReadOnly Property SVGStamp As SVGStamp

    ''' <summary>
    ''' The gallery entry of one stamp, shown by its symbol drawn in black.
    ''' </summary>
    Public Sub New(ByVal stamp As SVGStamp)
        Me.SVGStamp = stamp
        Dim icon As New Bitmap(24, 24)
        Using g As Graphics = Graphics.FromImage(icon)
            ' The symbol is drawn centred on the 24x24 bitmap at (12,12), with 20 passed as the
            ' size argument.
            stamp.Draw(g, New PointF(12, 12), Color.Black, 20)
        End Using
        Me.Image = icon
    End Sub

#End Region

End Class
