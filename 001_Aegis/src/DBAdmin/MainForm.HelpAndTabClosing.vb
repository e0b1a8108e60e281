' Handles context help and tab closing for the database admin window. ShowContextHelp reads the
' active dock tab's Tag, expects an ITabbedDocument there, and picks a help topic from the runtime
' type of the entity that document displays. The close-all button and the dock-tab-closed handler
' both go through CloseAllDockTabs. That method empties and removes every DotNetBar bar, then
' closes all MDI child forms, so docked tabs and their editor forms are torn down together.
Imports DevComponents.DotNetBar
Imports calmeZo.GlobalResources
Imports UUBase
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Interfaces

Namespace DBAdmin
Partial Public Class MainForm
    Inherits ChildFormSuperClass

    Private aapo As System.Windows.Forms.Timer

    ''' <summary>
    ''' No help is shown when there is no active dock item, when its Tag is not an ITabbedDocument,
    ''' or when the displayed item is not an ICoreEntity. The general DBAdmin topic is used only for
    ''' an ICoreEntity that matches none of the listed types.
    ''' </summary>
    Private Sub ShowContextHelp()
        Dim _active_dock_container_item As DevComponents.DotNetBar.DockContainerItem

        _active_dock_container_item = Me.DotNetBarManager1.ActiveDockContainerItem
        If Not IsNothing(_active_dock_container_item) Then
            If Not IsNothing(_active_dock_container_item.Tag) AndAlso TypeOf _active_dock_container_item.Tag Is ITabbedDocument Then
                Dim doc As ITabbedDocument = _active_dock_container_item.Tag
                If TypeOf doc.DisplayItem Is ICoreEntity Then
                    Dim entity As ICoreEntity = doc.DisplayItem

                    ' The type tests run in order and each match exits at once, so the first
                    ' matching type decides the topic.
                    If TypeOf entity Is UUBase.Common.Core.Mine Then
                        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_MINES_WINDOW)
                        Exit Sub
                    ElseIf TypeOf entity Is Supplier Then
                        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_SUPPLIERS_WINDOW)
                        Exit Sub
                    ElseIf TypeOf entity Is UUBase.Common.Core.Explosive Then
                        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_EXPLOSIVE_WINDOW)
                        Exit Sub
                    ElseIf TypeOf entity Is Rock Then
                        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_ROCKS_WINDOW)
                        Exit Sub
                    ElseIf TypeOf entity Is UUBase.Common.Core.Detonator Then
                        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_DETONATORS_WINDOW)
                        Exit Sub
                    ElseIf TypeOf entity Is UUBase.Common.Core.Primer Then
                        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_PRIMERS_WINDOW)
                        Exit Sub
                    ElseIf TypeOf entity Is DrillRig Then
                        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_DRILLS_WINDOW)
                        Exit Sub
                    Else
                        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_DBADMIN)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closing any one dock tab closes every tab and bar, not only the one that raised the event.
    ''' </summary>
    Private Sub DotNetBarManager1_DockTabClosed(sender As Object, e As EventArgs)
        CloseAllDockTabs()
    End Sub

    Private Sub btn_close_window_Click(sender As Object, e As EventArgs) Handles btn_close_window.Click
        Me.Close()
    End Sub

    Private Sub btn_close_all_Click(sender As Object, e As EventArgs) Handles btn_close_all.Click
        CloseAllDockTabs()
    End Sub

    Private Sub CloseAllDockTabs()
        Dim _current_bar As Bar
        Dim _container_item As DockContainerItem

        ' Index 0 is read on each pass because removing an item or bar shifts the rest forward,
        ' and a For Each over these collections would see them change while it runs.
        While DotNetBarManager1.Bars.Count > 0
            _current_bar = DotNetBarManager1.Bars(0)
            While _current_bar.Items.Count > 0
                _container_item = TryCast(_current_bar.Items(0), DockContainerItem)
                If Not IsNothing(_container_item) AndAlso _current_bar.Items.Contains(_container_item) Then
                    ' The item leaves the bar's collection before CloseDockTab is called, so the
                    ' item count drops by one each time a container item is found.
                    _current_bar.Items.Remove(_container_item)
                    _current_bar.CloseDockTab(_container_item)
                End If
            End While
            DotNetBarManager1.RemoveBar(_current_bar)
        End While

        ' there are no more docked windows
        DisposeCurrentPlugins()
    End Sub

    ''' <summary>
    ''' Closes the editor forms that the closed tabs held.
    ''' </summary>
    Private Sub DisposeCurrentPlugins()
        For Each child As Form In MdiChildren
            child.Close()
        Next
    End Sub

    Public Enum GridToDisplay
        Mine
        Supplier
        Explosive
        Rock
        primer
        detonator
        drill_rig
    End Enum

End Class

End Namespace
