' Keeps an ordered list of point conditional styles for a grid and gives the checks and edits a UI
' needs: whether an index may be edited, moved or removed, plus insert, remove and move
' operations. The list passed to the constructor is wrapped in a BindingList that serves as the
' data source. Every ListChanged event from that list is raised again as DataChanged, with the
' controller as sender, so listeners hear of edits made through these methods or through the
' binding.
Imports System.ComponentModel

Namespace Controls.XtraGrid
    Public Class PointConditionalStyleGridController
        Public Event DataChanged(ByVal sender As Object, ByVal e As EventArgs)

        Public Sub New(ByVal data As List(Of Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.PointConditionalStyle))
            DataSource = New BindingList(Of Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.PointConditionalStyle)(data)

            AddHandler DataSource.ListChanged, AddressOf DataSourceListChanged
        End Sub

        ' DataSource
        Public Property DataSource As BindingList(Of Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.PointConditionalStyle)

        Public Function CanEditPointStyle(ByVal index As Integer) As Boolean
            Dim Style As Boolean

            ' An index on either side of the valid range leaves the result at False; otherwise the
            ' item's Visible flag decides.
            If index < DataSource.Count Then
                If index > -1 Then
                    Style = DataSource(index).Visible
                Else
                    Style = False
                End If
            End If

            Return Style
        End Function

        Public Function CanMoveItemDown(ByVal index As Integer) As Boolean
            ' True only for indexes 0 through Count - 2, which are the items that have another
            ' item below them.
            Return index < DataSource.Count - 1 AndAlso index > -1
        End Function

        Public Function CanMoveItemUp(ByVal index As Integer) As Boolean
            ' Only the lower bound is checked here.
            Return index > 0
        End Function

        Public Function CanRemoveItem(ByVal index As Integer) As Boolean
            Return index >= 0
        End Function

        Public Sub InsertItem()
            ' A new style always goes to the top of the list, at position 0.
            DataSource.Insert(0, New Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.PointConditionalStyle)
        End Sub

        Public Sub RemoveItem(ByVal index As Integer)
            DataSource.RemoveAt(index)
        End Sub

        ' moves item in BindingList(Of T) to desired position
        Public Function MoveItemUp(ByVal index As Integer) As Integer

            Return Move(index, -1)
        End Function

        Public Function MoveItemDown(ByVal index As Integer) As Integer
            Return Move(index, 1)
        End Function

        Private Function Move(ByVal index As Integer, ByVal ivalue As Integer) As Integer
            Dim newpos As Integer = index + ivalue

            ' A move past either end returns the index unchanged; with 3 items, MoveItemDown(2)
            ' gives newpos 3 and returns 2.
            If newpos < 0 Then Return index
            If newpos >= DataSource.Count Then Return index

            Dim Style As Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.PointConditionalStyle = DataSource(index)

            ' Removing and then inserting raises two ListChanged events, so DataChanged fires
            ' twice per move; MoveItemUp(1) removes item 1, inserts it at 0 and returns 0.
            DataSource.RemoveAt(index)
            DataSource.Insert(newpos, Style)

            Return newpos
        End Function

        Private Sub DataSourceListChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs)
            RaiseEvent DataChanged(Me, EventArgs.Empty)
        End Sub
    End Class
End Namespace
