' Provides a base options page shown as a tree node with a set of tabs. Subclasses supply the root
' node, tabs and panels by overriding the three methods that throw here. AddSubSection or
' InsertSubSection merges every tab and panel of a child section, recursively, into this control's
' tabs and hangs the child's root node under a given node. A settings change sets the dirty flag,
' Revert restores the clone taken at construction, and disposing unhooks the handler and disposes
' every child.
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports UUBase.Extensions

Public Class AbstractTreeBasedOptionsSection
    Inherits UserControl

    Protected _global As GlobalSettings
    ''' <summary>
    ''' Holds the child sections registered by InitializeSubSection, and OnDisposeControl disposes
    ''' each of them.
    ''' </summary>
    Protected _subSections As List(Of AbstractTreeBasedOptionsSection)
    Protected _backup As UUBase.Common.Core.Interfaces.IBindableObject
    Protected _settings As UUBase.Common.Core.Interfaces.IBindableObject

    ''' <summary>
    ''' Any nested settings change sets this, and nothing here clears it, not even Revert.
    ''' </summary>
    Private _isDirty As Boolean

    Public Sub New()
        InitializeComponent()
        ' The list is created here so that the settings constructor, which chains through Me.New,
        ' also starts with an empty list.
        _subSections = New List(Of AbstractTreeBasedOptionsSection)
    End Sub

    ''' <summary>
    ''' A page that edits settings: a copy is kept to go back to (Revert), and any change inside
    ''' them marks the page dirty.
    ''' </summary>
    Protected Sub New(global_settings As GlobalSettings, settings As UUBase.Common.Core.Interfaces.IBindableObject)
        Me.New()
        _global = global_settings
        _settings = settings
        If settings IsNot Nothing Then
            _backup = settings.Clone()
            ' OnDisposeControl removes this handler again.
            settings.AddNestedPropertyChangedHandlers(AddressOf OnPropertyChanged)
        End If
    End Sub

    Public ReadOnly Property IsDirty As Boolean
        Get
            Return _isDirty
        End Get
    End Property

    ''' <summary>
    ''' This runs on dispose only, so a section that is placed in a container or has its handle
    ''' recreated keeps its sub-sections and handlers while it is in use.
    ''' </summary>
    Private Sub AbstractTreeBasedOptionsSection_Disposed() Handles Me.Disposed
        Me.OnDisposeControl()
    End Sub

    Private Sub OnPropertyChanged(sender As Object, e As EventArgs)
        _isDirty = True
    End Sub

    Public Overridable Sub OnDisposeControl()
        If Not _settings Is Nothing Then _settings.RemoveNestedPropertyChangedHandlers(AddressOf OnPropertyChanged)

        For Each section In _subSections
            section.Dispose()
        Next
    End Sub

    Public Overridable Sub Revert()
        If _settings Is Nothing Then Return
        If Not _backup Is Nothing Then
            ' Loads the backed-up values into the same settings object. The backup is then
            ' dropped, so a later Revert leaves the settings unchanged.
            _settings.Load(_backup)
        End If
        _backup = Nothing
    End Sub

    Public Overridable Function GetRootNode() As Node
        ' The base version throws, so any section passed to AddSubSection or InsertSubSection must
        ' override this.
        Throw New NotImplementedException()
    End Function

    Protected Overridable Function GetSuperTabs() As SuperTabItem()
        ' The base version throws, and GetAllSuperTabs calls it on every section, so each section
        ' must override it.
        Throw New NotImplementedException()
    End Function

    Protected Overridable Function GetSuperTabPanels() As SuperTabControlPanel()
        ' The same holds for panels through GetAllSuperTabPanels.
        Throw New NotImplementedException()
    End Function

    Public Overridable Function GetHelpId() As TopicIds.HelpTopicIds
        Return TopicIds.HelpTopicIds.IDH_TOPIC_AEGIS_2
    End Function


    Private Sub InitializeSubSection(ByVal section As AbstractTreeBasedOptionsSection)
        If Not _subSections.Contains(section) Then
            _subSections.Add(section)
        End If

        ' Each call walks all children again, and the Contains checks stop tabs and panels from
        ' being added twice, so adding a second child adds only that child's tabs.
        For Each ss As AbstractTreeBasedOptionsSection In _subSections
            For Each tab As SuperTabItem In ss.GetAllSuperTabs
                If Not Me.tabs.Tabs.Contains(tab) Then
                    Me.tabs.Tabs.Add(tab)
                End If
            Next

            For Each panel As SuperTabControlPanel In ss.GetAllSuperTabPanels
                If Not Me.tabs.Controls.Contains(panel) Then
                    Me.tabs.Controls.Add(panel)
                End If
            Next
        Next
    End Sub


    Protected Sub AddSubSection(ByVal parent_node As Node, ByVal section As AbstractTreeBasedOptionsSection)
        InitializeSubSection(section)
        parent_node.Nodes.Add(section.GetRootNode())
    End Sub

    Protected Sub InsertSubSection(ByVal parent_node As Node, ByVal index As Integer, ByVal section As AbstractTreeBasedOptionsSection)
        InitializeSubSection(section)
        parent_node.Nodes.Insert(index, section.GetRootNode())
    End Sub

    Public Function GetAllSuperTabs() As List(Of SuperTabItem)
        Dim items = GetSuperTabs().ToList

        If Not _subSections Is Nothing AndAlso _subSections.Any Then
            ' The recursion gives depth-first order: if A has a child B whose child is C, the list
            ' holds A's tabs, then B's, then C's.
            items.AddRange(_subSections.SelectMany(Function(ss) ss.GetAllSuperTabs))
        End If

        Return items
    End Function

    Public Function GetAllSuperTabPanels() As List(Of SuperTabControlPanel)
        Dim panels = GetSuperTabPanels().ToList

        If Not _subSections Is Nothing AndAlso _subSections.Any Then
            panels.AddRange(_subSections.SelectMany(Function(ss) ss.GetAllSuperTabPanels))
        End If

        Return panels
    End Function

End Class
