Imports System.IO
Imports UUBase.Common.Core

''' <summary>
''' The gallery of slot patterns, kept as files in the slot pattern folder; one instance serves the
''' ribbon, the project tree and the ring view. Picking a pattern adds it as the slot of the ring the
''' menu was built for (or the selected ring), new and edit open the slot pattern editor, and copy,
''' export, import and remove work on the files.
''' </summary>
Public Class SlotGalleryBuilder2
    Inherits GalleryBuilder2(Of SlotPattern)

    Private Shared _instance As SlotGalleryBuilder2

    Public Shared Function GetInstance() As SlotGalleryBuilder2
        If _instance Is Nothing Then _instance = New SlotGalleryBuilder2()
        Return _instance
    End Function

    Private Sub New()
        MyBase.New(New UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of SlotPattern)(), My.Resources.UI_Strings.str_Slot_Pattern, My.Resources.UI_Strings.str_Slot_Pattern)
        UpdateCollection()
    End Sub

    Protected Overrides ReadOnly Property CanUseFiles As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>Rereads the patterns (with their previews) from the slot pattern folder.</summary>
    Protected Overrides Sub UpdateCollection()
        _collection.Clear()
        Dim patterns = ProjectHelperFunctions.LoadAllSlotPatternsWithPreviews()
        If patterns Is Nothing Then Return
        For Each pattern As SlotPattern In patterns
            _collection.Add(pattern)
        Next
    End Sub

    ''' <summary>The gallery as a context menu item; the menu bar is kept while the menu is built.</summary>
    Public Function BuildMenuItemInContextMenu(itemFont As Font, menuItemText As String, image As Image, tag As Object, ctxMenuBar As DevComponents.DotNetBar.ContextMenuBar) As DevComponents.DotNetBar.ButtonItem
        _contextMenuBar = ctxMenuBar
        UpdateCollection()
        Return BuildMenuItem(itemFont, menuItemText, image, tag)
    End Function

    Protected Overrides Sub cloneWidgetHandler(sender As Object, e As EventArgs)
        Dim tpl = DirectCast(DirectCast(sender, DevComponents.DotNetBar.ButtonItem).Tag, Tuple(Of SlotPattern, Object))
        SlotSaveObjectFactory.SaveFileToFolder(tpl.Item1.Clone(), ProjectConstants.SlotPatternPath, ProjectConstants.SlotPatternExtension, False)
        OnOtherActionCompleted()
    End Sub

    Protected Overrides Sub exportWidgetHandler(sender As Object, e As EventArgs)
        Dim tpl = DirectCast(DirectCast(sender, DevComponents.DotNetBar.ButtonItem).Tag, Tuple(Of SlotPattern, Object))
        Using dlg As New SaveFileDialog With {.Filter = SlotFilter, .FileName = tpl.Item1.Id & ProjectConstants.SlotPatternExtension, .OverwritePrompt = True}
            If dlg.ShowDialog() <> DialogResult.OK Then Return
            SlotSaveObjectFactory.SaveToFile(tpl.Item1, dlg.FileName)
        End Using
        OnOtherActionCompleted()
    End Sub

    ''' <summary>Reads a pattern file the user picks and keeps it in the slot pattern folder.</summary>
    Protected Overrides Sub importHandler(sender As Object, e As EventArgs)
        Using dlg As New OpenFileDialog With {.Filter = SlotFilter, .CheckFileExists = True}
            If dlg.ShowDialog() <> DialogResult.OK Then Return
            Dim pattern = SlotSaveObjectFactory.LoadFromFile(dlg.FileName)
            If pattern Is Nothing Then Return
            SlotSaveObjectFactory.SaveFileToFolder(pattern, ProjectConstants.SlotPatternPath, ProjectConstants.SlotPatternExtension, False)
        End Using
        OnOtherActionCompleted()
    End Sub

    Protected Overrides Sub RemoveItem(item As SlotPattern)
        If Not String.IsNullOrEmpty(item.FileName) AndAlso File.Exists(item.FileName) Then File.Delete(item.FileName)
        MyBase.RemoveItem(item)
    End Sub

    Private ReadOnly Property SlotFilter As String
        Get
            Return String.Format(My.Resources.UI_Strings.str_Filter_Name_Extension, _typeDescription, ProjectConstants.SlotPatternExtension)
        End Get
    End Property

End Class
