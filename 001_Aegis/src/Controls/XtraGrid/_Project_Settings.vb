' Two controllers put a list of conditional style objects behind a BindingList so a grid can
' insert, remove and reorder its rows. Each one reports any change to that list through its
' DataChanged event. Callers check an index with the Can functions before calling RemoveItem,
' MoveItemUp or MoveItemDown. The two classes work the same way and differ only in the element
' type and in the flag that allows a row to be edited.
Imports System.ComponentModel

Namespace Controls.XtraGrid

    Public Class PolylineConditionalStyleGridController

        Public Event DataChanged(sender As Object, e As EventArgs)

        Public Property DataSource As BindingList(Of Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineConditionalStyle)

        ''' <summary>
        ''' The ListChanged handler is attached once the BindingList exists, so edits made through
        ''' these methods and edits made by a bound grid both raise DataChanged.
        ''' </summary>
        Public Sub New(data As List(Of Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineConditionalStyle))
            DataSource = New BindingList(Of Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineConditionalStyle)(data)
            AddHandler DataSource.ListChanged, AddressOf sourceListChanged
        End Sub

        ''' <summary>
        ''' An index outside 0 to Count-1 returns False instead of throwing; otherwise the row's
        ''' Visible flag decides.
        ''' </summary>
        Public Function CanEditPolylineStyle(ByVal index As Integer) As Boolean
            If index < 0 OrElse index >= DataSource.Count Then Return False
            Return DataSource.Item(index).Visible
        End Function
        ''' <summary>
        ''' True only when a row exists below the given one; with Count 3, index 1 gives True and
        ''' index 2 gives False.
        ''' </summary>
        Public Function CanMoveItemDown(ByVal index As Integer) As Boolean
            Return index < DataSource.Count - 1 AndAlso index > -1
        End Function
        ''' <summary>
        ''' Any index of 1 or higher returns True.
        ''' </summary>
        Public Function CanMoveItemUp(ByVal index As Integer) As Boolean
            Return index > 0
        End Function
        Public Function CanRemoveItem(ByVal index As Integer) As Boolean
            Return index >= 0
        End Function
        ''' <summary>
        ''' New rows always go to the top at index 0.
        ''' </summary>
        Public Sub InsertItem()
            DataSource.Insert(0, New Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineConditionalStyle)
        End Sub
        Public Sub RemoveItem(ByVal index As Integer)
            DataSource.RemoveAt(index)
        End Sub
        Public Function MoveItemUp(ByVal index As Integer) As Integer
            Return MoveItem(index, -1)
        End Function
        Public Function MoveItemDown(ByVal index As Integer) As Integer
            Return MoveItem(index, 1)
        End Function
        ''' <summary>
        ''' Returns the row's index after the call so the caller can reselect it; a target outside 0
        ''' to Count-1 leaves the list alone, so position 0 with change -1 returns 0.
        ''' </summary>
        Private Function MoveItem(ByVal position As Integer, ByVal change As Integer) As Integer
            Dim newPosition As Integer = position + change
            If newPosition < DataSource.Count AndAlso newPosition >= 0 Then
                Dim item As Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineConditionalStyle = DataSource(position)
                ' Removing first makes newPosition the final index: moving index 1 down in a 3-row
                ' list leaves 2 rows and inserts at 2, the end; this raises DataChanged twice.
                DataSource.RemoveAt(position)
                DataSource.Insert(newPosition, item)
            Else
                newPosition = position
            End If
            Return newPosition
        End Function

        ''' <summary>
        ''' Every ListChanged notification becomes a plain DataChanged, with this controller as the
        ''' sender.
        ''' </summary>
        Private Sub sourceListChanged(sender As Object, e As ListChangedEventArgs)
            RaiseEvent DataChanged(Me, EventArgs.Empty)
        End Sub


    End Class
    ''' <summary>
    ''' Follows the polyline controller's pattern for WireframeConditionalStyle rows.
    ''' </summary>
    Public Class WireframeConditionalStyleGridController

        Public Event DataChanged(sender As Object, e As EventArgs)

        Public Property DataSource As BindingList(Of WireframeConditionalStyle)

        Public Sub New(data As List(Of WireframeConditionalStyle))
            DataSource = New BindingList(Of WireframeConditionalStyle)(data)
            AddHandler DataSource.ListChanged, AddressOf sourceListChanged
        End Sub

        ''' <summary>
        ''' Editing depends on SliceVisible; an index outside the list returns False.
        ''' </summary>
        Public Function CanEditPolygonStyle(ByVal index As Integer) As Boolean
            If index < 0 OrElse index >= DataSource.Count Then Return False
            Return DataSource.Item(index).SliceVisible
        End Function
        Public Function CanMoveItemDown(ByVal index As Integer) As Boolean
            Return index < DataSource.Count - 1 AndAlso index > -1
        End Function
        Public Function CanMoveItemUp(ByVal index As Integer) As Boolean
            Return index > 0
        End Function
        Public Function CanRemoveItem(ByVal index As Integer) As Boolean
            Return index >= 0
        End Function
        Public Sub InsertItem()
            DataSource.Insert(0, New WireframeConditionalStyle)
        End Sub
        Public Sub RemoveItem(ByVal index As Integer)
            DataSource.RemoveAt(index)
        End Sub
        Public Function MoveItemUp(ByVal index As Integer) As Integer
            Return MoveItem(index, -1)
        End Function
        Public Function MoveItemDown(ByVal index As Integer) As Integer
            Return MoveItem(index, 1)
        End Function
        Private Function MoveItem(ByVal position As Integer, ByVal change As Integer) As Integer
            Dim newPosition As Integer = position + change
            ' Same bounds rule as the polyline MoveItem: an invalid target returns the original
            ' position unchanged.
            If newPosition < DataSource.Count AndAlso newPosition >= 0 Then
                Dim item As WireframeConditionalStyle = DataSource(position)
                DataSource.RemoveAt(position)
                DataSource.Insert(newPosition, item)
            Else : newPosition = position

            End If
            Return newPosition
        End Function

        ''' <summary>
        ''' Forwards each list change as DataChanged.
        ''' </summary>
        Private Sub sourceListChanged(sender As Object, e As ListChangedEventArgs)
            RaiseEvent DataChanged(Me, EventArgs.Empty)
        End Sub


    End Class

End Namespace
