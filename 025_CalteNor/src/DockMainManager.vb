' Extends the DotNetBar dock manager to keep a registry of dockable panels and to open, close and
' restore them on the form's dock sites. CreateDockContainerItem wraps each panel in a
' DockContainerItem and stores it in _dockItems under a prefixed name. Every open and close passes
' through RegisterDockingItemContainer, so each extended item remembers the side it last sat on,
' and OpenDockContainerOnActive can put it back there. The project panel, registered through
' RegisterProjectDockContainer, is treated specially: its tab can't be closed, and its bar is kept
' out of bottom, tab and document docking. The LayoutDefinition setter checks a saved layout,
' parks the other items in hidden bars, lets the base class load the layout, then records every
' item's side again.
Imports System.Xml
Imports System.ComponentModel
Imports DevComponents.DotNetBar

<LicenseProvider(GetType(DotNetBarLicenseProvider))> _
Public Class DockMainManager
    Inherits DotNetBarManager
    Private Shared instance As DotNetBarManager
    ''' <summary>
    ''' Keys are item names: the prefixed name for panels made by CreateDockContainerItem, and the
    ''' unprefixed name passed in for the project container.
    ''' </summary>
    Private _dockItems As Dictionary(Of String, DockContainerItem)
    ''' <summary>
    ''' Prepended to the control's name, so a control named "Grid" gets the key and item name
    ''' "Container_Grid".
    ''' </summary>
    Private Const cstrContainerItemPrefix As String = "Container_"
    ''' <summary>
    ''' The project item's name, which is compared against both item names and bar names. It stays
    ''' unset until RegisterProjectDockContainer runs.
    ''' </summary>
    Private _projectItemName As String
    ''' <summary>
    ''' Set only while the base class applies a layout, so that OnBarStateChanged doesn't resize
    ''' bars the layout is positioning.
    ''' </summary>
    Private _inLayoutDefinitionSet As Boolean
    Private Const cintTabFooter As Integer = 12
    ''' <summary>
    ''' When a bar starts floating, the project bar loses its bottom, tab and document docking.
    ''' Outside a layout load, a floating bar is also shrunk to MinimumContainerSize.
    ''' </summary>
    Protected Overrides Sub OnBarStateChanged(ByVal e As BarStateChangedEventArgs)
        MyBase.OnBarStateChanged(e)
        If (e.AffectedState = eBarStateChange.BarUndocked) AndAlso (e.Bar IsNot Nothing) AndAlso (Not e.Bar.Docked) Then
            DisabledDockingInItemBar(e.Bar, (e.Bar.Name = _projectItemName))
            If _inLayoutDefinitionSet Then Return
            e.Bar.Width = MinimumContainerSize.Width
            e.Bar.Height = MinimumContainerSize.Height
            e.Bar.RecalcSize()
        End If
    End Sub
    ''' <summary>
    ''' The last manager made is the shared one that the picker buttons register their popups with.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _dockItems = New Dictionary(Of String, DockContainerItem)
        instance = Me
    End Sub

    Public Sub New(ByVal container As IContainer)
        MyBase.New(container)
        _dockItems = New Dictionary(Of String, DockContainerItem)
        instance = Me
    End Sub

    Public Shared ReadOnly Property SharedInstance() As DotNetBarManager
        Get
            Return instance
        End Get
    End Property
    ''' <summary>
    ''' Applies the common dock-window settings to a bar. The docking limits are chosen from
    ''' barName, not from barObj.Name, because the name is assigned only afterwards. Each call also
    ''' hooks the handler that stops the project tab from closing.
    ''' </summary>
    Private Sub SetupBarProperties(ByRef barObj As Bar, ByVal barName As String)
        If barObj Is Nothing Then Return
        With barObj
            .LayoutType = eLayoutType.DockContainer
            .BarType = eBarType.DockWindow
            .Stretch = True
            .AutoHideAnimationTime = 0
            .GrabHandleStyle = eGrabHandleStyle.CaptionDotted
            .TabNavigation = True
            .CanHide = False
            .CanReorderTabs = True
            .CanCustomize = False
            .DockTabCloseButtonVisible = False
            .CloseSingleTab = True
        End With
        barObj.AutoSyncBarCaption = False

        barObj.AlwaysDisplayDockTab = False
        barObj.CanDockTop = False
        barObj.HideFloatingInactive = False
        DisabledDockingInItemBar(barObj, (barName = _projectItemName))
        barObj.Name = barName
        AddHandler barObj.DockTabClosing, AddressOf Me.OnDockPanelDockTabClosing
    End Sub
    ''' <summary>
    ''' Cancels only the closing of the project item's tab; every other tab closes normally.
    ''' </summary>
    Private Sub OnDockPanelDockTabClosing(ByVal sender As Object, ByVal e As DockTabClosingEventArgs)
        If String.Equals(e.DockContainerItem.Name, _projectItemName) Then
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Stores the bar's current dock side on the item so it can be reopened there later. Plain
    ''' DockContainerItems, such as the project container, fail the TryCast and are left as they
    ''' are.
    ''' </summary>
    Private Sub RegisterDockingItemContainer(ByRef dockcontainer As DockContainerItem, ByVal bar As Bar)
        If dockcontainer Is Nothing Then Return
        Dim item As DockMainManager.DockContainerItemEx = TryCast(_dockItems.Item(dockcontainer.Name), DockMainManager.DockContainerItemEx)
        If (item IsNot Nothing) Then
            item.UpdateDock(bar)
        End If
    End Sub
    ''' <summary>
    ''' An empty or null name yields Nothing. A name already in _dockItems returns the stored item,
    ''' so the new control is not added and the caption and icon are ignored. Otherwise the control
    ''' fills a scrollable PanelDockContainer inside a new extended item.
    ''' </summary>
    Private Function CreateDockContainerItem(ByVal control As Control, ByVal name As String, ByVal caption As String, Optional ByVal tabIcon As Image = Nothing) As DockContainerItem
        Dim containerItem As DockContainerItem
        Dim itemName As String
        If String.IsNullOrEmpty(name) Then
            containerItem = Nothing
        Else
            itemName = cstrContainerItemPrefix + name
            If _dockItems.ContainsKey(itemName) Then
                containerItem = Me._dockItems.Item(itemName)
            Else
                Dim item = New DockContainerItemEx(itemName, caption) With {.Image = tabIcon}
                Dim panelDockContainer1 = New PanelDockContainer With {.AutoScroll = True}
                If (control IsNot Nothing) Then
                    control.Dock = DockStyle.Fill
                    panelDockContainer1.Controls.Add(control)
                End If
                item.Control = panelDockContainer1
                item.CanClose = eDockContainerClose.Yes
                containerItem = item
            End If
        End If
        Return containerItem
    End Function
    ''' <summary>
    ''' Adds the item as a tab to the first visible docked bar on dockSide. If there is none, or the
    ''' side is None, the item gets a new bar named after it, which is docked only when visible is
    ''' True. The dock side is recorded before returning.
    ''' </summary>
    Private Function GetDockContainerItemBar(ByVal containerItem As DockContainerItem, ByVal dockSide As eDockSide, ByVal visible As Boolean, ByVal barHeight As Integer, ByVal barWidth As Integer) As Bar
        Dim result As Bar = Nothing
        If dockSide <> eDockSide.None Then
            For Each siteBar As Bar In MyBase.Bars
                If siteBar.Docked AndAlso (siteBar.DockSide = dockSide) AndAlso siteBar.Visible Then
                    result = siteBar
                    Exit For
                End If
            Next
        End If
        If result IsNot Nothing Then
            result.Items.Add(containerItem)
        Else
            Dim itemBar = New Bar(containerItem.Text)
            SetupBarProperties(itemBar, containerItem.Name)
            MyBase.Bars.Add(itemBar)
            ' Sizes are applied only when positive and only outside the document area, so a Size
            ' of 0×0 keeps the bar's default size.
            If dockSide <> eDockSide.Document Then
                If barHeight > 0 Then
                    itemBar.Height = barHeight
                End If
                If barWidth > 0 Then
                    itemBar.Width = barWidth
                End If
            End If
            itemBar.Items.Add(containerItem)
            If visible Then
                Select Case dockSide
                    Case eDockSide.Left
                        Me.LeftDockSite.GetDocumentUIManager().Dock(itemBar)
                        Exit Select
                    Case eDockSide.Right
                        Me.RightDockSite.GetDocumentUIManager().Dock(itemBar)
                        Exit Select
                    Case eDockSide.Document
                        Me.FillDockSite.GetDocumentUIManager().Dock(itemBar)
                        Exit Select
                    Case eDockSide.Bottom
                        Me.BottomDockSite.GetDocumentUIManager().Dock(itemBar)
                        Exit Select
                    Case eDockSide.Top
                        Me.TopDockSite.GetDocumentUIManager().Dock(itemBar)
                        Exit Select
                    Case eDockSide.None
                        MyBase.Dock(itemBar, eDockSide.None)
                        Exit Select
                End Select
            End If
            result = itemBar
        End If
        RegisterDockingItemContainer(containerItem, result)
        Return result
    End Function
    ''' <summary>
    ''' Left and right docking are left untouched, so a disabled bar can still dock to the sides.
    ''' </summary>
    Private Sub DisabledDockingInItemBar(ByRef bar As Bar, ByVal disable As Boolean)
        bar.CanDockBottom = Not disable
        bar.CanDockTab = Not disable
        bar.CanDockDocument = Not disable
    End Sub
    Private Sub ValidateLayout(ByVal sender As Object, ByVal e As EventArgs)
        Dim bar As Bar = TryCast(sender, Bar)
        If (bar.Items.Count > 0) Then
            SetupBarProperties(bar, bar.Items(0).Name)
        End If
    End Sub
    Private Sub OnDockPanelRemoveDockTab(ByVal sender As Object, ByVal e As DockTabClosingEventArgs)
        Dim bar As Bar
        If (e.DockContainerItem Is Nothing) Then Return
        bar = Me.GetItemBar(e.DockContainerItem)
        If (bar IsNot Nothing) Then
            RegisterDockingItemContainer(e.DockContainerItem, bar)
            bar.Items.Remove(e.DockContainerItem)
            e.RemoveDockTab = True
        End If
        For Each bar In MyBase.Bars
            If (bar.Items.Count = 0) Then
                MyBase.RemoveBar(bar)
                bar.Dispose()
                Return
            End If
        Next
    End Sub
    ''' <summary>
    ''' Rejects a layout in which the project panel's stored Position is too large for the form. For
    ''' example, with a form 600 high, a position of 500 is under 588 and passes, while 590 throws
    ''' and aborts the whole layout set.
    ''' </summary>
    Private Sub SetDocking(ByVal layoutDefinition As String)
        Dim doc = New XmlDocument
        ' No resolver is set, so external entities and DTDs referenced by the layout XML are not
        ' fetched.
        doc.XmlResolver = Nothing
        doc.LoadXml(layoutDefinition)
        If doc.HasChildNodes Then
            Dim nodes As XmlNodeList = doc.SelectNodes("//Bar[@type=""DockSite""]/Items/DockContainerItem[@dockname]")
            ' Only the first element whose panel is named like the project item is checked,
            ' because both the passing and the failing branch leave the loop.
            For Each element As XmlElement In nodes
                Dim item = CType(element.SelectSingleNode("Control/PanelDockContainer"), XmlElement)
                If (item IsNot Nothing) AndAlso (item.GetAttribute("Name") = _projectItemName) Then
                    Dim position = Integer.Parse(CType(item.ParentNode, XmlElement).GetAttribute("Position"))
                    Dim formSize As Size = MyBase.ParentForm.Size
                    If (position < (formSize.Height - 12)) Then
                        Exit For
                    End If
                    Throw New Exception("本次升级后要求须要把““原项目栏””隐藏到左侧区域,且置于独立的左侧区域,不得与其他栏在同属一个区域,敬请还原窗体布局!!!")
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' The first registration of a name wins, and later calls with the same name change nothing.
    ''' This should run before panels are opened, because the project name drives the closing and
    ''' docking rules.
    ''' </summary>
    Public Sub RegisterProjectDockContainer(ByVal projectContainer As DockContainerItem, ByVal projectBar As Bar)
        If Not _dockItems.ContainsKey(projectContainer.Name) Then
            _dockItems.Add(projectContainer.Name, projectContainer)
            _projectItemName = projectContainer.Name
            SetupBarProperties(projectBar, projectContainer.Name)
        End If
    End Sub
    ''' <summary>
    ''' The key is the control's Name with the prefix, so two controls with the same name share one
    ''' item. An unnamed control returns Nothing. The item is added to the manager's Items only
    ''' once.
    ''' </summary>
    Public Function CreateDockContainerItem(ByVal control As Control, ByVal caption As String, ByVal tabIcon As Image) As DockContainerItem
        If (control Is Nothing) Then
            Return Nothing
        End If
        Dim dockitem As DockContainerItem = Me.CreateDockContainerItem(control, control.Name, caption, tabIcon)
        If (dockitem Is Nothing) Then
            Return Nothing
        End If
        If Not Me._dockItems.ContainsKey(dockitem.Name) Then
            Me._dockItems.Add(dockitem.Name, dockitem)
            Me.Items.Add(dockitem)
        End If
        Return dockitem
    End Function
    ''' <summary>
    ''' Only the first bar holding the item is touched. Its side is recorded before removal so the
    ''' item can reopen there. A bar left empty is removed and disposed.
    ''' </summary>
    Public Sub CloseDockContainerItem(ByVal dockItem As DockContainerItem)
        Dim item As Bar
        If (dockItem Is Nothing) OrElse (MyBase.Bars Is Nothing) Then
            Return
        End If
        For Each item In MyBase.Bars
            If ((item IsNot Nothing) AndAlso item.Items.Contains(dockItem)) Then
                RegisterDockingItemContainer(dockItem, item)
                item.Items.Remove(dockItem)
                dockItem.Visible = False
                If (item.Items.Count = 0) Then
                    MyBase.RemoveBar(item)
                    item.Dispose()
                End If
                Return
            End If
        Next
    End Sub
    ''' <summary>
    ''' Every item's side is recorded before the bars are emptied. Bars are then removed by always
    ''' taking index 0, because each RemoveBar shrinks the collection; the count taken before the
    ''' loop sets the number of passes, so with 3 bars lastIndex is 2 and there are three passes.
    ''' </summary>
    Public Sub CloseAllDockContainerItems()
        Dim dockItem As DockContainerItem
        Dim item As Bar
        If (MyBase.Bars Is Nothing) Then Return
        For Each item In MyBase.Bars
            For Each dockItem In item.Items
                RegisterDockingItemContainer(dockItem, item)
            Next
            item.Items.Clear()
        Next
        Dim i As Integer = 0
        Dim lastIndex As Integer = (MyBase.Bars.Count - 1)
        Do While (i <= lastIndex)
            item = MyBase.Bars(0)
            MyBase.RemoveBar(item)
            item.Dispose()
            i = (i + 1)
        Loop
    End Sub
    ''' <summary>
    ''' With False, every bar loses all docking, moving and undocking. With True, every permission
    ''' is restored except on the first bar holding the project item, which is limited again as in
    ''' DisabledDockingInItemBar.
    ''' </summary>
    Public WriteOnly Property EnabledDockingAllBars() As Boolean
        Set(ByVal value As Boolean)
            Dim bar As Bar
            Dim projectItemFound As Boolean = False
            If (MyBase.Bars IsNot Nothing) Then
                For Each bar In MyBase.Bars
                    If (bar IsNot Nothing) Then
                        bar.CanDockRight = value
                        bar.CanDockLeft = value
                        bar.CanUndock = value
                        bar.CanMove = value
                        bar.CanDockDocument = value
                        bar.CanDockBottom = value
                        bar.CanDockTab = value
                        ' When enabling, only the first bar that holds the project item is
                        ' restricted again. Once projectItemFound is set, later bars keep the full settings.
                        If (value AndAlso (Not projectItemFound)) Then
                            Dim item As Object
                            For Each item In bar.Items
                                If Object.Equals(item.Name, _projectItemName) Then
                                    projectItemFound = True
                                    Exit For
                                End If
                            Next
                            DisabledDockingInItemBar(bar, projectItemFound)
                        End If
                    End If
                Next
            End If
        End Set
    End Property
    ''' <summary>
    ''' A missing size becomes 0×0, which GetDockContainerItemBar treats as "keep the default size".
    ''' The item is then shown, selected and focused, and made the bar's selected tab.
    ''' </summary>
    Public Sub OpenDockContainerDockSite(ByVal dockItem As DockContainerItem, ByVal dockSide As eDockSide, Optional ByVal barSize As Size = Nothing)
        If (dockItem IsNot Nothing) Then
            If barSize = Nothing Then
                barSize = Size.Empty
            End If
            Dim bar As Bar = Me.GetDockContainerItemBar(dockItem, dockSide, True, barSize.Height, barSize.Width)
            dockItem.Visible = True
            dockItem.Selected = True
            dockItem.Focus()
            bar.SelectedDockContainerItem = dockItem
            bar.Show()
        End If
    End Sub
    ''' <summary>
    ''' Reopens a panel where it last was. Nothing happens for the project item or for plain
    ''' DockContainerItems. An item whose bar is still docked is only selected.
    ''' </summary>
    Public Sub OpenDockContainerOnActive(ByVal dockTo As DockContainerItem)
        If Not String.Equals(Me._projectItemName, dockTo.Name) Then
            Dim ex As DockContainerItemEx = TryCast(dockTo, DockContainerItemEx)
            If (ex IsNot Nothing) Then
                Dim bar As Bar = Me.GetItemBar(ex)
                If (bar IsNot Nothing) AndAlso bar.Docked AndAlso (bar.DockedSite IsNot Nothing) Then
                    ex.Selected = True
                    Return
                End If
                ' An item last seen floating, or never docked, is taken out of its floating bar
                ' and sent to the document area instead.
                If (ex.GetDockSide = eDockSide.None) OrElse ((bar IsNot Nothing) AndAlso (Not bar.Docked)) Then
                    If (bar IsNot Nothing) Then
                        bar.CloseDockTab(ex)
                        bar.Dispose()
                        If MyBase.Bars.Contains(bar) Then
                            MyBase.Bars.Remove(bar)
                        End If
                    End If
                    ex.SetDockIsFillDOC()
                End If
                ' The 200×200 size matters only when a new side bar is created. It is ignored for
                ' the document area and when the item joins an existing bar on that side.
                Me.OpenDockContainerDockSite(ex, ex.GetDockSide, New Size(200, 200))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Without a reference item, or when the reference has no bar, the item opens on dockSide as in
    ''' OpenDockContainerDockSite. When the reference bar sits in a named DockSite, the new bar is
    ''' docked next to it on dockSide. When it sits in an unnamed site, nothing is opened.
    ''' </summary>
    Public Sub OpenDockContainerBeside(ByVal dockTo As DockContainerItem, ByVal dockRef As DockContainerItem, ByVal dockSide As eDockSide, Optional ByVal barHeight As Integer = 0)
        If (dockRef Is Nothing) Then
            OpenDockContainerDockSite(dockTo, dockSide, New Size(0, barHeight))
            Return
        End If
        Dim bar As Bar = Me.GetItemBar(dockRef)
        If (bar IsNot Nothing) Then
            Dim site As DockSite = TryCast(bar.DockedSite, DockSite)
            If ((site IsNot Nothing) AndAlso Not String.IsNullOrEmpty(site.Name)) Then
                Dim bar1 As New Bar(dockTo.Text)
                SetupBarProperties(bar1, dockTo.Name)
                MyBase.Bars.Add(bar1)
                dockTo.Visible = True
                bar1.Items.Add(dockTo)
                If (barHeight > 0) Then
                    bar1.Height = barHeight
                End If
                site.GetDocumentUIManager().Dock(bar, bar1, dockSide)
            End If
        Else
            OpenDockContainerDockSite(dockTo, dockSide, New Size(0, barHeight))
        End If
    End Sub
    Public Property LayoutDefinition() As String
        Get
            Return MyBase.LayoutDefinition
        End Get
        Set(ByVal value As String)
            ' An empty or null layout is ignored, leaving the current layout in place.
            If Not String.IsNullOrEmpty(value) Then
                Dim bar As Bar
                ' Runs first, so a rejected layout throws before any panel is closed.
                Me.SetDocking(value)
                ' Every registered panel except the project one is closed and given its own
                ' hidden, undocked bar before the base class reads the layout.
                For Each c As KeyValuePair(Of String, DockContainerItem) In _dockItems
                    If String.Equals(c.Key, _projectItemName) Then
                        Continue For
                    End If
                    Dim item As DockContainerItem = c.Value
                    If (item IsNot Nothing) Then
                        Me.CloseDockContainerItem(item)
                        Me.GetDockContainerItemBar(item, eDockSide.None, False, 0, 0)
                    End If
                Next
                Me._inLayoutDefinitionSet = True
                ' Finally clears the flag even when the base class fails to load the layout, so
                ' later undocks are resized again.
                Try
                    MyBase.LayoutDefinition = value
                Finally
                    Me._inLayoutDefinitionSet = False
                End Try
                ' The loaded layout may have moved items, so every item's side is recorded again.
                If (MyBase.Bars IsNot Nothing) Then
                    For Each bar In MyBase.Bars
                        Dim dockitem As DockContainerItem
                        For Each dockitem In bar.Items
                            RegisterDockingItemContainer(dockitem, bar)
                        Next
                    Next
                End If
            End If
        End Set
    End Property
    <LicenseProvider(GetType(DotNetBarLicenseProvider))> _
    Partial Private Class DockContainerItemEx
        Inherits DockContainerItem
        ''' <summary>
        ''' Last known side: None when the item's bar floats or has no site, Document after
        ''' SetDockIsFillDOC, otherwise the side of its docked bar.
        ''' </summary>
        Private _Dock As eDockSide
        Public Sub New(ByVal name As String, ByVal text As String)
            MyBase.New(name, text)
        End Sub
        Public Sub UpdateDock(ByVal bar As Bar)
            If (Not bar.Docked) OrElse (bar.DockedSite Is Nothing) Then
                Me._Dock = eDockSide.None
                Exit Sub
            End If
            Me._Dock = bar.DockSide
        End Sub
        Public Sub SetDockIsFillDOC()
            Me._Dock = eDockSide.Document
        End Sub
        Public Function GetDockSide() As eDockSide
            Return Me._Dock
        End Function
        ''' <summary>
        ''' The license check runs once, before the nested type is first used.
        ''' </summary>
        Shared Sub New()
            Call LicenseManager.Validate(GetType(DockContainerItemEx))
        End Sub
    End Class
    ''' <summary>
    ''' Read by OnBarStateChanged to size bars that start floating. If it is never set, it stays
    ''' 0×0, the Size default.
    ''' </summary>
    Public Property MinimumContainerSize() As System.Drawing.Size
        Get
            Return m_MinimumContainerSize
        End Get
        Set(ByVal value As System.Drawing.Size)
            m_MinimumContainerSize = value
        End Set
    End Property
    ''' <summary>
    ''' 允许打开的子窗体的打开最小高度
    ''' </summary>
    ''' <remarks></remarks>
    Private m_MinimumContainerSize As System.Drawing.Size
    ''' <summary>
    ''' LicenseManager.Validate throws a LicenseException if no valid license is granted, so the
    ''' type can't be used without one.
    ''' </summary>
    Shared Sub New()
        Call LicenseManager.Validate(GetType(DockMainManager))
    End Sub
End Class
