' Lists every charge of the current ring as a checkable row in the charges grid and lets the user
' build a checked subset beside the ordinary row selection. Setting Ring or GlobalSettings
' rebuilds the rows, which drops every check mark. The active row and SelectedCharge are kept in
' step in both directions through the SelectionChanged handler and the SelectedCharge setter. The
' Check methods act on every row, while the context-menu handlers act only on highlighted rows.
' CheckedCharges reads the result back in grid order, and changes to Ring and SelectedCharge are
' announced through PropertyChanged.
Imports CalteNor
Imports UUBase.Common.Core
Imports IREDES
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid


Public Class MultiChargeSelectionControl
    Implements System.ComponentModel.INotifyPropertyChanged

#Region " Events"
    'Default event for any general property changed
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

#End Region ' of Events

#Region "Properties and methods dealing with Data"

#Region "Grid Definition"
    ''' <summary>
    ''' Grid row that keeps a reference to its Charge, so that selection and checks can be mapped
    ''' back to model objects by identity.
    ''' </summary>
    Public Class ChargeRow
        Inherits DevComponents.DotNetBar.SuperGrid.GridRow
        ''' <summary>
        ''' Builds a single-cell row that starts unchecked.
        ''' </summary>
        Public Sub New(ByVal rowCharge As Charge, ByVal metric As Boolean)
            _Charge = rowCharge
            Dim Label As String
            If rowCharge.Label <> "" Then
                Label = rowCharge.Label
            Else
                ' With no label of its own, the charge is named from its hole's row and index plus
                ' a 1-based charge position; hole row 3, hole index 5 and charge Index 0 give
                ' "3-5-1".
                Label = rowCharge.Hole.Row & "-" & rowCharge.Hole.Index & "-" & (rowCharge.Index + 1)
            End If
            Me.Cells.Add(New DevComponents.DotNetBar.SuperGrid.GridCell(Label))
            Me.Checked = False
        End Sub

        Private _Charge As Charge
        Public ReadOnly Property Charge() As Charge
            Get
                Return _Charge
            End Get
        End Property
    End Class

#End Region ' of Grid Definition
#Region "Context Menu Definition for datagrid"

    ''' <summary>
    ''' Context menu for the charges grid whose click handlers only relay each press as a public
    ''' event; the owning control performs the check changes in its ContextMenu_ handlers.
    ''' </summary>
    Public Class MultiSelectionGridContextMenu
        Inherits BasicGridContextMenu

#Region " Context Menu Items for the Charges Grid"
        Private m_SelectAllItem As DevComponents.DotNetBar.ButtonItem
        Private m_CheckSelectedItem As DevComponents.DotNetBar.ButtonItem
        Private m_UncheckSelectedItem As DevComponents.DotNetBar.ButtonItem
        Private m_InvertSelectedItem As DevComponents.DotNetBar.ButtonItem

        Public Event SelectAllPressed(ByVal sender As Object, ByVal e As System.EventArgs)
        Public Event CheckSelectedPressed(ByVal sender As Object, ByVal e As System.EventArgs)
        Public Event UncheckSelectedPressed(ByVal sender As Object, ByVal e As System.EventArgs)
        Public Event InvertSelectedPressed(ByVal sender As Object, ByVal e As System.EventArgs)


#End Region
#Region "Methods & Properties"

    ''' <summary>
    ''' Shows nothing when there is no grid panel; otherwise the base menu pops up at the point.
    ''' </summary>
    Public Overrides Sub Popup(ByVal p As System.Drawing.Point, ByVal grid_panel As DevComponents.DotNetBar.SuperGrid.GridPanel)
        If grid_panel Is Nothing Then Return
        MyBase.Popup(p)
    End Sub

    Private Sub SelectAllItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent SelectAllPressed(sender, e)
    End Sub

    Private Sub CheckSelectedItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent CheckSelectedPressed(sender, e)
    End Sub

    Private Sub UncheckSelectedItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent UncheckSelectedPressed(sender, e)
    End Sub

    Private Sub InvertSelectedItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent InvertSelectedPressed(sender, e)
    End Sub


#End Region ' of Methods and Properties
    End Class

#End Region ' of ContextMenu Definition

#Region "Member Data & Properties"
    Private _ContextMenu As MultiSelectionGridContextMenu
    Private _GlobalSettings As GlobalSettings
    ''' <summary>
    ''' Property names passed to PropertyChanged; the Ring setter passes the literal "Ring", which
    ''' equals PI_RING.
    ''' </summary>
    Public Const PI_RING As String = "Ring"
    Private _Ring As RingEntity
    Public Const PI_SELECTEDCHARGE As String = "SelectedCharge"
    Private _SelectedCharge As Charge
#End Region

#Region "Drawing and Formatting Grids"

    Public Property GlobalSettings() As GlobalSettings
        Get
            Return _GlobalSettings
        End Get
        Set(ByVal value As GlobalSettings)
            ' Rebuilds the rows on every assignment, even of the same object, because the settings
            ' decide the metric flag given to each row; no PropertyChanged is raised here.
            _GlobalSettings = value
            DisplayCharges()
        End Set
    End Property

    Public Property Ring() As RingEntity
        Get
            Return _Ring
        End Get
        Set(ByVal value As RingEntity)
            ' Same instance or Nothing is ignored, so once a ring is set it cannot be cleared
            ' through this property, and re-assigning it does not wipe the user's checks.
            If _Ring Is value Then Return
            If value Is Nothing Then Return
            _Ring = value
            ' The grid is rebuilt before listeners are notified, so handlers of the Ring change
            ' already see the new rows.
            DisplayCharges()
            OnPropertyChanged("Ring")
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the grid from scratch, hole by hole and charge by charge, so the row order follows
    ''' the ring's hole order and then each hole's charge order; the index-based Check methods rely
    ''' on this order.
    ''' </summary>
    Private Sub DisplayCharges()
        ChargesGrid.PrimaryGrid.Rows.Clear()
        ' Rows are cleared before this check, so a ring with no holes leaves an empty grid rather
        ' than stale rows.
        If _Ring Is Nothing OrElse _Ring.Ring Is Nothing OrElse _Ring.Ring.Holes Is Nothing OrElse _Ring.Ring.Holes.Count = 0 Then Return
        For Each currentHole As Hole In _Ring.Ring.Holes
            If Not currentHole Is Nothing AndAlso Not currentHole.Charges Is Nothing AndAlso currentHole.Charges.Count > 0 Then
                For Each currentCharge As Charge In currentHole.Charges
                    ' Charges without a Hole are skipped because the row label may need the hole's
                    ' row and index.
                    If Not currentCharge Is Nothing AndAlso Not currentCharge.Hole Is Nothing Then
                        ' The metric flag defaults to True when there are no settings or no active
                        ' project.
                        Dim ChargeRow As ChargeRow = New ChargeRow(currentCharge, _GlobalSettings Is Nothing OrElse _GlobalSettings.ActiveProject Is Nothing OrElse _GlobalSettings.ActiveProject.Metric)
                        ChargesGrid.PrimaryGrid.Rows.Add(ChargeRow)
                    End If
                Next
            End If
        Next
    End Sub

#End Region

    ''' <summary>
    ''' The charge shown as the grid's active row, which is also set by the SelectionChanged handler
    ''' when the user clicks a row.
    ''' </summary>
    Public Property SelectedCharge() As Charge
        Get
            Return _SelectedCharge
        End Get
        Set(ByVal value As Charge)
            ' Compared by reference, which also ends the round trip when setting the active row
            ' makes the grid report the same charge again.
            If _SelectedCharge Is value Then Return
            _SelectedCharge = value
            ' Activates and highlights the matching row without clearing other highlighted rows;
            ' Nothing or an unlisted charge matches no row but still raises PropertyChanged.
            For Each row As GridRow In ChargesGrid.PrimaryGrid.Rows
                Dim ChargeRow As ChargeRow = row
                If ChargeRow.Charge Is _SelectedCharge Then
                    ChargesGrid.PrimaryGrid.SetActiveRow(ChargeRow)
                    ChargeRow.IsSelected = True
                End If
            Next
            ChargesGrid.Refresh()
            OnPropertyChanged(PI_SELECTEDCHARGE)

        End Set
    End Property

    ''' <summary>
    ''' Builds a new list on each read, in grid order, so callers may change it freely.
    ''' </summary>
    Public ReadOnly Property CheckedCharges() As List(Of Charge)
        Get
            Dim allChargeRows As List(Of Charge) = New List(Of Charge)

            For Each row As GridRow In ChargesGrid.PrimaryGrid.Rows()
                Dim ChargeRow As ChargeRow = row
                ' A checked row whose checkbox is hidden is not returned.
                If ChargeRow.Checked AndAlso ChargeRow.ShowCheckBox Then
                    allChargeRows.Add(ChargeRow.Charge)
                End If
            Next
            Return allChargeRows
        End Get
    End Property

    Public Sub ContextMenu_SelectAllPressed(ByVal sender As Object, ByVal e As System.EventArgs)
        ChargesGrid.PrimaryGrid.SelectAll()
    End Sub

    ''' <summary>
    ''' Checks only the highlighted rows and only those that show a checkbox; other rows keep their
    ''' state.
    ''' </summary>
    Public Sub ContextMenu_CheckSelectedPressed(ByVal sender As Object, ByVal e As System.EventArgs)

        For Each row As GridRow In ChargesGrid.PrimaryGrid.SelectedRows
            Dim selectedChargeRow As ChargeRow = row
            If selectedChargeRow.Checked Then Continue For
            If selectedChargeRow.ShowCheckBox Then
                selectedChargeRow.Checked = True
                Continue For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Unchecks highlighted rows whether or not their checkbox is shown.
    ''' </summary>
    Public Sub ContextMenu_UncheckSelectedPressed(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each row As GridRow In ChargesGrid.PrimaryGrid.SelectedRows
            Dim selectedChargeRow As ChargeRow = row
            If selectedChargeRow.Checked Then
                selectedChargeRow.Checked = False
                Continue For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Flips each highlighted row, but an unchecked row with a hidden checkbox stays unchecked.
    ''' </summary>
    Public Sub ContextMenu_InvertSelectedPressed(ByVal sender As Object, ByVal e As System.EventArgs)
        For Each row As GridRow In ChargesGrid.PrimaryGrid.SelectedRows
            Dim selectedChargeRow As ChargeRow = row
            If selectedChargeRow.Checked Then
                selectedChargeRow.Checked = False
                Continue For
            End If
            If selectedChargeRow.ShowCheckBox Then
                selectedChargeRow.Checked = True
                Continue For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Updates SelectedCharge only when at least one row is highlighted and there is an active row,
    ''' so clearing the selection keeps the previous charge.
    ''' </summary>
    Public Sub HolesGrid_SelectionChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.SuperGrid.GridEventArgs) Handles ChargesGrid.SelectionChanged
        If e.GridPanel.SelectedRowCount > 0 Then
            If Not e.GridPanel.ActiveRow Is Nothing Then
                SelectedCharge = CType(e.GridPanel.ActiveRow, ChargeRow).Charge
            End If
        End If
    End Sub

    Public Sub CheckAll()
        For Each row As GridRow In ChargesGrid.PrimaryGrid.Rows()
            Dim ChargeRow As ChargeRow = row
            If ChargeRow.Checked Then Continue For
            If ChargeRow.ShowCheckBox Then
                ChargeRow.Checked = True
                Continue For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Checks rows at even 0-based positions and unchecks the rest; with 5 rows, positions 0, 2 and
    ''' 4 end checked and 1 and 3 unchecked. An empty grid gives an upper bound of -1, so the loop
    ''' never runs.
    ''' </summary>
    Public Sub CheckEven()
        Dim numRows As Integer
        Dim index As Integer
        Dim ChargeRow As ChargeRow
        numRows = ChargesGrid.PrimaryGrid.Rows.Count - 1
        For index = 0 To numRows
            ChargeRow = ChargesGrid.PrimaryGrid.Rows.Item(index)
            If index Mod 2 = 0 Then
                If Not ChargeRow.Checked AndAlso ChargeRow.ShowCheckBox Then
                    ChargeRow.Checked = True
                End If
            Else
                If ChargeRow.Checked Then
                    ChargeRow.Checked = False
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Flips every row; an unchecked row with a hidden checkbox cannot become checked, so its state
    ''' stays the same.
    ''' </summary>
    Public Sub InvertChecked()

        For Each row As GridRow In ChargesGrid.PrimaryGrid.Rows
            Dim ChargeRow As ChargeRow = row
            If ChargeRow.Checked Then
                ChargeRow.Checked = False
                Continue For
            End If
            If ChargeRow.ShowCheckBox Then
                ChargeRow.Checked = True
                Continue For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Picks the anchor row: SelectedCharge when nothing is highlighted, the single highlighted
    ''' row, or else the highlighted row with the highest Index, that is the lowest in the grid.
    ''' </summary>
    Public Sub CheckAllBeforeSelected()
        Dim selectedChargeRow As ChargeRow = Nothing
        If ChargesGrid.PrimaryGrid.SelectedRowCount = 0 Then
            CheckBeforeActive(_SelectedCharge)
            Return
        End If

        If ChargesGrid.PrimaryGrid.SelectedRowCount = 1 Then
            selectedChargeRow = ChargesGrid.PrimaryGrid.SelectedRows(0)
        Else
            Dim selectedRows As List(Of ChargeRow) = New List(Of ChargeRow)
            For Each row As Object In ChargesGrid.PrimaryGrid.SelectedRows
                Dim candidateRow As ChargeRow = TryCast(row, ChargeRow)
                If candidateRow Is Nothing Then Continue For
                selectedRows.Add(candidateRow)
            Next

            ' SelectedRows is sorted by row Index because it is not assumed to be in grid order.
            selectedRows.Sort(Function(c1, c2) c1.Index.CompareTo(c2.Index))
            selectedChargeRow = selectedRows.Last
        End If
        CheckBeforeActive(selectedChargeRow.Charge)

    End Sub

    ''' <summary>
    ''' Checks every row up to and including the row of selected_charge and unchecks every row after
    ''' it. With 5 rows and the 3rd as anchor, rows 1–3 are checked and rows 4–5 unchecked. If the
    ''' charge is Nothing or not listed, the flag never turns on, so every row that shows a checkbox
    ''' gets checked.
    ''' </summary>
    Public Sub CheckBeforeActive(ByVal selected_charge As Charge)
        Dim checkFlag As Boolean = False
        For Each row As GridRow In ChargesGrid.PrimaryGrid.Rows
            Dim ChargeRow As ChargeRow = row

            ' Before the anchor, an unchecked row is checked; after it, a checked row is
            ' unchecked.
            If checkFlag And ChargeRow.Checked Then
                ChargeRow.Checked = False
            ElseIf Not (checkFlag OrElse ChargeRow.Checked) Then
                If ChargeRow.ShowCheckBox Then
                    ChargeRow.Checked = True
                End If
            End If

            ' The flag is set after the row is processed, so the anchor row itself falls on the
            ' checked side.
            If ChargeRow.Charge Is selected_charge Then
                checkFlag = True
                Continue For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors CheckAllBeforeSelected, but with several highlighted rows it takes the one with the
    ''' lowest Index.
    ''' </summary>
    Public Sub CheckAllAfterSelected()
        ' Check out the first highlighted row.
        Dim selectedChargeRow As ChargeRow = Nothing
        If ChargesGrid.PrimaryGrid.SelectedRowCount = 0 Then
            CheckAfterActive(_SelectedCharge)
            Return
        End If
        If ChargesGrid.PrimaryGrid.SelectedRowCount = 1 Then
            selectedChargeRow = ChargesGrid.PrimaryGrid.SelectedRows(0)
        Else
            Dim selectedRows As List(Of ChargeRow) = New List(Of ChargeRow)
            For Each row As Object In ChargesGrid.PrimaryGrid.SelectedRows
                Dim candidateRow As ChargeRow = TryCast(row, ChargeRow)
                If candidateRow Is Nothing Then Continue For
                selectedRows.Add(candidateRow)
            Next
            selectedRows.Sort(Function(c1, c2) c1.Index.CompareTo(c2.Index))
            selectedChargeRow = selectedRows.First
        End If
        CheckAfterActive(selectedChargeRow.Charge)

    End Sub

    ''' <summary>
    ''' Unchecks every row before the row of selected_charge and checks that row and every row after
    ''' it. With 5 rows and the 3rd as anchor, rows 1–2 are unchecked and rows 3–5 checked. If the
    ''' charge is not found, every row is unchecked.
    ''' </summary>
    Public Sub CheckAfterActive(ByVal selected_charge As Charge)
        Dim checkFlag As Boolean = False
        For Each row As GridRow In ChargesGrid.PrimaryGrid.Rows
            Dim ChargeRow As ChargeRow = row
            ' The flag is set before the row is processed, so the anchor row is included in the
            ' checked range.
            If ChargeRow.Charge Is selected_charge Then checkFlag = True
            If checkFlag AndAlso Not ChargeRow.Checked Then
                If ChargeRow.ShowCheckBox Then
                    ChargeRow.Checked = True
                    Continue For
                End If
            End If
            ' From the anchor on, rows that are already checked or hide their checkbox are left as
            ' they are and never reach the uncheck step.
            If checkFlag Then Continue For

            If ChargeRow.Checked Then
                ChargeRow.Checked = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Unchecks every row, whether its checkbox is shown or not.
    ''' </summary>
    Public Sub ClearChecked()
        For Each row As GridRow In ChargesGrid.PrimaryGrid.Rows
            Dim ChargeRow As ChargeRow = row
            If ChargeRow.Checked Then
                ChargeRow.Checked = False
                Continue For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Makes the row of SelectedCharge the only highlighted row and the active row, and checks it
    ''' if it shows a checkbox; the check marks of other rows are left alone.
    ''' </summary>
    Public Sub SelectActiveHole()
        For Each row As GridRow In ChargesGrid.PrimaryGrid.Rows()
            Dim ChargeRow As ChargeRow = row
            If ChargeRow.Charge Is _SelectedCharge Then
                If ChargeRow.ShowCheckBox Then
                    ChargeRow.Checked = True
                End If
                ChargesGrid.PrimaryGrid.ClearSelectedRows()
                ChargesGrid.PrimaryGrid.SetSelected(ChargeRow, True)
                ChargesGrid.PrimaryGrid.SetActiveRow(ChargeRow)
            End If
        Next
    End Sub

#End Region ' of Properties and methods dealing with Data

#Region " Implementation of INotifyPropertyChanged interface"

    ''' <summary>
    ''' Raises PropertyChanged with this control as sender.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
#End Region

End Class
