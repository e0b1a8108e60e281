Imports DevComponents.DotNetBar

Namespace Aegis.MainWindow

    ''' <summary>The main window as the start creates it: its ribbon, and a ribbon command reaching its handler.</summary>
    Public Class MainWindowTests

        ''' <summary>
        ''' Builds the main window without showing it and inspects its ribbon. TabsOf takes the tab
        ''' items of the Ribbon1 control, ItemsOf flattens the top-level items of a tab's bars, and
        ''' Find walks items depth first through their sub-items, returning the first item with the
        ''' name or Nothing. The sort test clicks the two hole-list sort buttons in turn, checking
        ''' each time both the theme's flag and that the counter-clockwise button's check follows
        ''' it.
        ''' </summary>
        Private Shared Function TabsOf(main As Global.Aegis.Main) As List(Of RibbonTabItem)
            Dim ribbon = DirectCast(main.Controls.Find("Ribbon1", False).Single(), RibbonControl)
            Return ribbon.Items.OfType(Of RibbonTabItem)().ToList()
        End Function

        Private Shared Function ItemsOf(tab As RibbonTabItem) As List(Of BaseItem)
            Return tab.Panel.Controls.OfType(Of RibbonBar)().SelectMany(Function(b) b.Items.Cast(Of BaseItem)()).ToList()
        End Function

        ''' <summary>An item among the items given, their containers and their drop-downs.</summary>
        Friend Shared Function Find(items As IEnumerable, name As String) As BaseItem
            ' Each element is cast to BaseItem, so a collection holding anything else throws. An
            ' item's sub-items are searched before its next sibling, so a repeated name resolves
            ' to the first one met that way.
            For Each item As BaseItem In items
                If item.Name = name Then Return item
                Dim inner = Find(item.SubItems, name)
                If inner IsNot Nothing Then Return inner
            Next
            Return Nothing
        End Function

        <Fact>
        Public Sub MainWindowHasItsRibbonTabsWithTheirCommands()
            Using main As New Global.Aegis.Main(New Global.Aegis.GlobalSettings())
                Dim tabs = TabsOf(main)
                ' The tab count is fixed at ten; adding or removing a tab changes this number.
                Assert.Equal(10, tabs.Count)
                ' Each tab selects a panel of its own whose bars hold its commands.
                Assert.All(tabs, Sub(t) Assert.NotEmpty(ItemsOf(t)))
                Dim stope = tabs.Single(Function(t) t.Name = "StopeRibbonTabItem")
                Assert.NotNull(Find(ItemsOf(stope), "createRingSetButton"))
            End Using
        End Sub

        <Fact>
        Public Sub HoleTableSortCommandsReachTheirHandlers()
            Dim settings As New Global.Aegis.GlobalSettings()
            Using main As New Global.Aegis.Main(settings)
                Dim view = ItemsOf(TabsOf(main).Single(Function(t) t.Name = "ViewRibbonTabItem"))
                Dim counterClockwise = DirectCast(Find(view, "mi_sort_hole_list_ccw"), ButtonItem)
                counterClockwise.RaiseClick()
                Assert.False(settings.Theme.SortHoleListingsTableCW)
                Assert.True(counterClockwise.Checked)
                DirectCast(Find(view, "mi_sort_hole_list_cw"), ButtonItem).RaiseClick()
                Assert.True(settings.Theme.SortHoleListingsTableCW)
                Assert.False(counterClockwise.Checked)
            End Using
        End Sub

    End Class

End Namespace
