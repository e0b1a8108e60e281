' Extends the DotNetBar manager so that MDI child forms are hosted as tabs of a docked document
' bar, and only the selected tab shows a close button. CreateDocumentDockingBar wraps a child form
' in a panel inside a DockContainerItem and adds it to the first docked, visible document bar. If
' there is no such bar, it creates and configures a new one. When no MDI client exists yet, the
' bar is kept in m_PendingBar, and ShowUpPendingTab must be called later to show the form, move it
' into the panel and dock the bar. Overridden bar state handling reconfigures bars as they dock,
' float or return to the document side.
Imports System.ComponentModel
Imports DevComponents.DotNetBar

''' <summary>
''' Represents the DockingManager component.
''' </summary>
<LicenseProvider(GetType(DockingLicenseProvider))> _
Public Class DockingManager
    Inherits DotNetBarManager

#Region "Private variables"
    ''' <summary>
    ''' Exists only while EnableMdiFormDocking is true. Without it CreateDocumentDockingBar returns
    ''' Nothing, while RenewMdiClient and ShowUpPendingTab use it directly.
    ''' </summary>
    Private mdiClientController As MdiClientController
    Private m_EnableMdiFormDocking As Boolean
    Private m_MinimumContainerSize As Size
    ''' <summary>
    ''' Bar built by CreateDocumentDockingBar while no MDI client was available. It is held undocked
    ''' until ShowUpPendingTab docks it and clears this field.
    ''' </summary>
    Private m_PendingBar As Bar
#End Region

    Shared Sub New()
        ' Runs once for the type, before the first instance is created. LicenseManager.Validate
        ' throws when no valid license is granted.
        LicenseManager.Validate(GetType(DockingManager))
    End Sub

    Public Sub New()
        MyBase.New()
        ' Both constructors subscribe, so every tab change on a docked bar reapplies the
        ' close-button rule of _ProcessDocumentBar.
        AddHandler DockTabChange, AddressOf _DocumentBarActiveTabChanged
    End Sub

    Public Sub New(ByVal container As IContainer)
        MyBase.New(container)
        AddHandler DockTabChange, AddressOf _DocumentBarActiveTabChanged
    End Sub

    Public Shadows Property EnableMdiFormDocking() As Boolean
        Get
            Return m_EnableMdiFormDocking
        End Get
        Set(ByVal value As Boolean)
            ' Only a real change replaces the controller, and the old one is disposed first, so a
            ' manager holds at most one controller. Assigning the current value keeps the existing
            ' controller.
            If m_EnableMdiFormDocking <> value Then
                If Not mdiClientController Is Nothing Then
                    mdiClientController.Dispose()
                End If
                m_EnableMdiFormDocking = value
                If m_EnableMdiFormDocking Then
                    mdiClientController = New MdiClientController()
                    ' The controller gets the manager's ParentForm as it is at the moment of
                    ' assignment.
                    mdiClientController.ParentForm = ParentForm
                Else
                    mdiClientController = Nothing
                End If
            End If
        End Set
    End Property

    Public Sub RenewMdiClient()
        mdiClientController.RenewMdiClient()
    End Sub

    ''' <summary>
    ''' Used as the MinimumSize of each new DockContainerItem and as the width and height given to a
    ''' bar that becomes undocked.
    ''' </summary>
    Public Property MinimumContainerSize() As Size
        Get
            Return m_MinimumContainerSize
        End Get
        Set(ByVal value As Size)
            m_MinimumContainerSize = value
        End Set
    End Property

    Public Shadows ReadOnly Property ActiveDockContainerItem() As DockContainerItem
        Get
            ' When the base has no active item, falls back to the selected item of the fill dock
            ' site's first control if that control is a Bar. Otherwise the result is Nothing.
            If MyBase.ActiveDockContainerItem Is Nothing Then
                If FillDockSite.Controls.Count > 0 Then
                    Dim bar As Bar = TryCast(FillDockSite.Controls(0), Bar)
                    If Not bar Is Nothing Then
                        Return bar.SelectedDockContainerItem
                    End If
                End If
                Return Nothing
            Else
                Return MyBase.ActiveDockContainerItem
            End If

        End Get
    End Property

    Private Sub _DocumentBarActiveTabChanged(ByVal sender As Object, ByVal e As DockTabChangeEventArgs)
        Dim bar As Bar = DirectCast(sender, Bar)
        If Not bar Is Nothing AndAlso bar.Docked Then
            Me._ProcessDocumentBar(bar)
        End If
    End Sub

    Private Sub _ProcessDocumentBar(ByVal bar As Bar)
        If Not bar Is Nothing AndAlso Not bar.DockTabControl Is Nothing Then
            ' Every tab's close button is hidden first and then re-shown on the selected tab. At
            ' most one tab shows a close button, and none does when nothing is selected.
            For Each _item As TabItem In bar.DockTabControl.Tabs
                _item.CloseButtonVisible = False
            Next
            If (Not bar.DockTabControl.SelectedTab Is Nothing) Then
                bar.DockTabControl.SelectedTab.CloseButtonVisible = True
            End If
        End If
    End Sub

    Protected Overrides Sub OnBarStateChanged(ByVal e As BarStateChangedEventArgs)
        MyBase.OnBarStateChanged(e)
        Select Case e.AffectedState
            ' For these two state codes, a docked bar gets the close-button rule reapplied.
            Case CType(1, eBarStateChange), CType(4, eBarStateChange)
                If e.Bar.Docked Then
                    Me._ProcessDocumentBar(e.Bar)
                End If
            Case CType(2, eBarStateChange)
                ' A bar on the document side cannot be hidden, and its selected item's close
                ' setting goes back to Inherit.
                If e.Bar Is Nothing OrElse e.Bar.DockSide <> eDockSide.Document Then Return
                e.Bar.CanHide = False
                e.Bar.SelectedDockContainerItem.CanClose = eDockContainerClose.Inherit
            Case CType(3, eBarStateChange)
                ' Only undocked bars are reset here, into a stretched, hideable dock window whose
                ' selected item cannot close. For example, with MinimumContainerSize 300x200 the
                ' bar is set to 300 wide and 200 high before RecalcSize.
                If e.Bar Is Nothing OrElse e.Bar.Docked Then Return
                e.Bar.BarType = eBarType.DockWindow
                e.Bar.LayoutType = eLayoutType.DockContainer
                e.Bar.DockTabAlignment = CType(2, eTabStripAlignment)
                e.Bar.DockTabCloseButtonVisible = True
                e.Bar.Stretch = True
                e.Bar.Width = MinimumContainerSize.Width
                e.Bar.Height = MinimumContainerSize.Height
                e.Bar.RecalcSize()
                e.Bar.CanHide = True
                e.Bar.SelectedDockContainerItem.CanClose = eDockContainerClose.No
        End Select
    End Sub

    ''' <summary>
    ''' Event-signature adapter: TryCast yields Nothing for a sender that is not a Bar, and the
    ''' overload ignores Nothing.
    ''' </summary>
    Private Sub _SetupDocumentBar(ByVal sender As Object, ByVal e As EventArgs)
        Dim bar As Bar = TryCast(sender, Bar)
        Call Me._SetupDocumentBar(bar)
    End Sub

    Private Sub _SetupDocumentBar(ByRef bar As Bar)
        If (Not bar Is Nothing) Then
            ' Every document bar created here gets this same name.
            bar.Name = "DockingManager_DocumentBar"
            bar.LayoutType = eLayoutType.DockContainer
            bar.BarType = eBarType.DockWindow
            bar.Stretch = True
            bar.AutoHideAnimationTime = 0
            bar.GrabHandleStyle = CType(8, eGrabHandleStyle)
            bar.TabNavigation = True
            bar.CanHide = True
            bar.CanDockDocument = True
            bar.CanReorderTabs = True
            bar.CanCustomize = False
            bar.AlwaysDisplayDockTab = True
            bar.DockTabCloseButtonVisible = True
            bar.CloseSingleTab = True
            bar.AutoSyncBarCaption = True
            bar.HideFloatingInactive = False
            ' The close-button position of the bar's tab control is set when a TabStrip is added
            ' to the bar as a child control.
            AddHandler bar.ControlAdded, AddressOf _ControlAddedToDocumentBar
        End If
    End Sub

    Private Sub _ControlAddedToDocumentBar(ByVal sender As Object, ByVal e As ControlEventArgs)
        If TypeOf e.Control Is TabStrip Then
            Dim bar As Bar = TryCast(sender, Bar)
            If Not bar Is Nothing Then
                bar.DockTabControl.CloseButtonPosition = eTabCloseButtonPosition.Right
            End If
        End If
    End Sub

    Public Sub ShowUpPendingTab()
        ' Does nothing when no bar is pending or the pending bar has no items. Only the bar's
        ' first item is processed.
        If (Not m_PendingBar Is Nothing AndAlso m_PendingBar.Items.Count > 0) Then
            Dim dItem As DockContainerItem = DirectCast(m_PendingBar.Items(0), DockContainerItem)
            ' The item's Tag holds the child form stored by CreateDocumentDockingBar. The form is
            ' made an MDI child and shown before the MDI client's first control is moved into the
            ' item's panel.
            Dim childForm As Form = DirectCast(dItem.Tag, Form)
            childForm.MdiParent = ParentForm
            childForm.Dock = DockStyle.Fill
            childForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            childForm.WindowState = System.Windows.Forms.FormWindowState.Maximized
            childForm.Show()
            ' rename to form's title
            dItem.Text = childForm.Text
            ' add child form to the new panel
            dItem.Control.Controls.Add(mdiClientController.MdiClient.Controls(0))
            ' The bar is docked only now, because CreateDocumentDockingBar skipped docking when no
            ' MDI client existed.
            FillDockSite.GetDocumentUIManager().Dock(m_PendingBar)
            MdiChildActivated()
            dItem.Selected = True
            dItem.Focus()
            m_PendingBar.SelectedDockContainerItem = dItem
            ' Clearing the field makes HasPendingBar false and turns later calls into no-ops until
            ' another bar is pending.
            m_PendingBar = Nothing
        End If
    End Sub


    Public ReadOnly Property HasPendingBar() As Boolean
        Get
            Return Not m_PendingBar Is Nothing
        End Get
    End Property

    Public Function CreateDocumentDockingBar(ByVal child As Form) As DockContainerItem
        ' Returns Nothing when MDI form docking is disabled.
        If mdiClientController Is Nothing Then
            Return Nothing
        End If
        Dim hasMdi As Boolean = False
        If Not mdiClientController.MdiClient Is Nothing Then
            hasMdi = True
        End If
        If hasMdi Then
            ' The child is to live in the panel, not in the MDI client: it is made a non-top-level
            ' child (Mono refuses to move an MDI child into a panel; .NET drops its MDI parent).
            child.TopLevel = False
            child.Dock = DockStyle.Fill
            child.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            child.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Else
            child.MdiParent = ParentForm
        End If
        ' The item's name is the child's Name with a fixed prefix, and its caption is the child's
        ' Text.
        Dim item As DockContainerItem = New DockContainerItem("m_dockContainerItem" & child.Name, child.Text)
        Dim dockContainer As PanelDockContainer = New PanelDockContainer()
        dockContainer.AutoScroll = True
        If hasMdi Then
            ' Without an MDI client the panel stays empty here; ShowUpPendingTab fills it later.
            dockContainer.Controls.Add(child)
        End If
        item.Control = dockContainer
        item.CanClose = eDockContainerClose.Yes
        item.Tag = child
        item.MinimumSize = MinimumContainerSize
        Dim bar As Bar = Nothing
        ' Reuses the first bar, in Bars order, that is docked on the document side and visible, so
        ' new documents collect as tabs in that bar while it exists.
        For Each existingBar As Bar In Bars
            If existingBar.Docked Then
                If existingBar.DockSide = eDockSide.Document AndAlso existingBar.Visible Then
                    bar = existingBar
                    Exit For
                End If
            End If
        Next
        If Not bar Is Nothing Then
            bar.Items.Add(item)
        Else
            Dim newBar As Bar = New Bar(child.Text)
            _SetupDocumentBar(newBar)
            Bars.Add(newBar)
            newBar.Items.Add(item)
            If hasMdi Then
                ' A new bar is docked into the fill site only when an MDI client exists. Otherwise
                ' docking waits for ShowUpPendingTab.
                FillDockSite.GetDocumentUIManager().Dock(newBar)
            End If
            bar = newBar
        End If
        If hasMdi Then
            ' Shown once its bar is docked and the panel has a size: under Mono a shown child form
            ' whose window grows from no size sets its bounds again without end.
            child.Show()
            MdiChildActivated()
            item.Selected = True
            item.Focus()
            bar.SelectedDockContainerItem = item
        Else
            ' this is initial creation when form is not created as MDI for the window
            ' that will be done later.
            m_PendingBar = bar
        End If
        ' The item is returned on both paths, even when showing it is deferred.
        Return item
    End Function

End Class
