Imports System.ComponentModel
Imports UUBase
Imports UUBase.Common.Core
Imports ProjectTree.NodeClass

Public Class PointAssetCollectionNode
    Inherits CollectionTreeNode
    Implements ISupportsActions

    ''' <summary>
    ''' Kept for the life of the node and read again each time Actions is evaluated, so a change to
    ''' ReadOnlyMode shows up the next time the actions are requested.
    ''' </summary>
    Private ReadOnly globals As GlobalSettings

    Public Sub New(globalSettings As GlobalSettings)
        ' The base node takes the localized points label as its text.
        MyBase.New(My.Resources.UI_Strings.str_Points)
        globals = globalSettings
    End Sub

    ''' <summary>
    ''' The collection offers no visibility toggle of its own.
    ''' </summary>
    Public Overrides ReadOnly Property AllowSetVisible As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Both command strings come from UI resources, so their values follow the UI language; each
    ''' one is passed as both of the first two Action arguments.
    ''' </summary>
    Public Shared ReadOnly ClearAllCommand As String = My.Resources.UI_Strings.str_Clear_All
    Public Shared ReadOnly ImportPointsCommand As String = My.Resources.UI_Strings.str_Import1

    Public ReadOnly Property Actions As IEnumerable(Of ISupportsActions.Action) Implements ISupportsActions.Actions
        Get
            ' Import and Clear All both require an editable project. Missing settings count as
            ' read-only, so both stay disabled.
            Dim CanEditDesign As Boolean = globals IsNot Nothing AndAlso globals.ReadOnlyMode = False
            ' Builds a new two-item array on each access, Import first, then Clear All; only the
            ' Clear All icon goes through GetMenuImage with the edit flag, while the import icon
            ' is used unchanged.
            Return {
                New ISupportsActions.Action(ImportPointsCommand, ImportPointsCommand, False, My.Resources.import_into_folder_16x16, CanEditDesign, False),
                New ISupportsActions.Action(PointAssetCollectionNode.ClearAllCommand, PointAssetCollectionNode.ClearAllCommand, False, BitmapExtensions.GetMenuImage(My.Resources.delete_16x16, CanEditDesign), CanEditDesign, False)
                  }
        End Get
    End Property

End Class
