' Decides, when a timing grid's context menu opens, which delay commands to show and enable, and
' re-raises each button's click as its own event. Popup walks the panel's rows and gathers the
' priming points behind selected editable cells into two lists, one for the time column and one
' for the text column. It then sets the buttons' visibility, group separators and enabled state
' from those lists before handing off to the base popup. The buttons are exposed through read-only
' properties so the owner can reach them.
Imports DevComponents.DotNetBar
Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid
Imports UUBase.Common.Core
Imports CalteNor

Namespace Timing.Grid

Public Class TimingGridContextMenu
    Inherits BasicGridContextMenu
    Public Event CopyPressed(sender As Object, e As EventArgs)
    Public Event PastePressed(sender As Object, e As EventArgs)
    Public Event DeleteDelaysPressed(sender As Object, e As EventArgs)
    Public Event EditDelaysPressed(sender As Object, e As EventArgs)
    Public Event EditDelayNumbersPressed(sender As Object, e As EventArgs)

    Private ReadOnly _editDelays As ButtonItem
    Private ReadOnly _editDelayNumbers As ButtonItem
    Private ReadOnly _deleteDelays As ButtonItem
    Private ReadOnly _buttonCopy As ButtonItem
    Private ReadOnly _buttonPaste As ButtonItem
    ''' <summary>
    ''' Popup compares each selected cell's column by reference against these two, to tell
    ''' time-column selections from text-column ones.
    ''' </summary>
    Private ReadOnly _repositoryItemTime As GridColumn
    Private ReadOnly _repositoryItemText As GridColumn

    Public ReadOnly Property EditDelays() As ButtonItem
        Get
            Return _editDelays
        End Get
    End Property

    Public ReadOnly Property EditDelayNumbers() As ButtonItem
        Get
            Return _editDelayNumbers
        End Get
    End Property

    Public ReadOnly Property DeleteDelays() As ButtonItem
        Get
            Return _deleteDelays
        End Get
    End Property


    Public ReadOnly Property ButtonCopy() As ButtonItem
        Get
            Return _buttonCopy
        End Get
    End Property

    Public ReadOnly Property ButtonPaste() As ButtonItem
        Get
            Return _buttonPaste
        End Get
    End Property




#Region "Methods"
    ''' <summary>
    ''' Returns without showing the menu when gridPanel is Nothing. Otherwise the base Popup is
    ''' called last, so every button state is set before the menu appears.
    ''' </summary>
    Public Overrides Sub Popup(p As Point, gridPanel As GridPanel)

        If gridPanel Is Nothing Then
            Return
        End If

        Dim primingPointsOfSelectedLines As New List(Of PrimingPoint)

        Dim primingPointsOfSelectedColumns As New List(Of PrimingPoint)

        ' Items in FlatRows that are not GridRow are skipped by the TryCast, as are deleted rows,
        ' the insert row and hidden rows.
        For Each row As Object In gridPanel.FlatRows
            Dim gridRow As GridRow = TryCast(row, GridRow)
            If gridRow IsNot Nothing Then
                If Not (gridRow.IsDeleted OrElse gridRow.IsInsertRow) AndAlso gridRow.Visible Then
                    Dim rowAction As GridCell() = gridRow.Cells.Where(Function(s) s.IsSelected AndAlso s.GridColumn Is _repositoryItemTime AndAlso Not s.IsReadOnly).ToArray()

                    ' At most one of these casts matches. A hole row contributes all its priming
                    ' points, a charge row its priming point list, and a priming point row only
                    ' itself; a data item of any other type adds nothing.
                    Dim selectedHole As TimingGridRowHole = TryCast(gridRow.DataItem, TimingGridRowHole)
                    Dim selectedCharge As TimingGridRowCharge = TryCast(gridRow.DataItem, TimingGridRowCharge)
                    Dim selectedPrimingPoint As TimingGridRowPrimingPoint = TryCast(gridRow.DataItem, TimingGridRowPrimingPoint)

                    ' The time column wins: a row with a selected editable time cell goes only
                    ' into the lines list, and any text-column selection in that row is ignored.
                    If rowAction.Any() Then
                        If selectedHole IsNot Nothing Then
                            primingPointsOfSelectedLines.AddRange(selectedHole.AssociatedHole.GetPrimingPoints())
                        End If

                        If selectedCharge IsNot Nothing Then
                            primingPointsOfSelectedLines.AddRange(selectedCharge.AssociatedCharge.primingPoints)
                        End If

                        If selectedPrimingPoint IsNot Nothing Then
                            primingPointsOfSelectedLines.Add(selectedPrimingPoint.AssociatedPrimerPoint)
                        End If

                    ElseIf gridRow.Cells.Where(Function(s) s.IsSelected AndAlso s.GridColumn Is _repositoryItemText AndAlso Not s.IsReadOnly).Any() Then

                        If selectedHole IsNot Nothing Then
                            primingPointsOfSelectedColumns.AddRange(selectedHole.AssociatedHole.GetPrimingPoints())
                        End If

                        If selectedCharge IsNot Nothing Then
                            primingPointsOfSelectedColumns.AddRange(selectedCharge.AssociatedCharge.primingPoints)
                        End If

                        If selectedPrimingPoint IsNot Nothing Then
                            primingPointsOfSelectedColumns.Add(selectedPrimingPoint.AssociatedPrimerPoint)
                        End If

                    End If
                End If
            End If
        Next

        EditDelays.Visible = primingPointsOfSelectedLines.Any()
        EditDelayNumbers.Visible = primingPointsOfSelectedColumns.Any()
        ' BeginGroup puts the separator on the first visible delay button. EditDelayNumbers starts
        ' the group when EditDelays is hidden, and DeleteDelays does so below when both are
        ' hidden.
        EditDelayNumbers.BeginGroup = Not EditDelays.Visible
        DeleteDelays.Visible = primingPointsOfSelectedLines.Any() OrElse primingPointsOfSelectedColumns.Any()
        ' Paste is shown whenever either list collected a priming point, even if none of them can
        ' be changed.
        _buttonPaste.Visible = primingPointsOfSelectedLines.Any() OrElse primingPointsOfSelectedColumns.Any()
        DeleteDelays.BeginGroup = Not EditDelays.Visible AndAlso Not EditDelayNumbers.Visible

        ' Delete is enabled if either list holds a priming point whose delay can be cleared.
        DeleteDelays.Enabled = primingPointsOfSelectedLines.ContainsPrimingPointsWhoseDelayCanBeCleared() OrElse
                               primingPointsOfSelectedColumns.ContainsPrimingPointsWhoseDelayCanBeCleared()

        EditDelays.Enabled = primingPointsOfSelectedLines.ContainsPrimingPointsWhoseDelayCanBeChanged() OrElse
                             primingPointsOfSelectedColumns.ContainsPrimingPointsWhoseDelayCanBeChanged()

        ' Xor enables Paste only when exactly one list holds a changeable priming point. If the
        ' time-column rows and the text-column rows both have changeable points, True Xor True
        ' gives False, so Paste stays visible but disabled.
        _buttonPaste.Enabled = primingPointsOfSelectedLines.ContainsPrimingPointsWhoseDelayCanBeChanged() Xor
                               primingPointsOfSelectedColumns.ContainsPrimingPointsWhoseDelayCanBeChanged()

        MyBase.Popup(p)
    End Sub

#End Region

#Region "Events"


    ''' <summary>
    ''' Each handler passes the button's sender and arguments unchanged to the matching public
    ''' event.
    ''' </summary>
    Private Sub ButtonCopy_Click(sender As Object, e As EventArgs)
        RaiseEvent CopyPressed(sender, e)
    End Sub

    Private Sub ButtonPaste_Click(sender As Object, e As EventArgs)
        RaiseEvent PastePressed(sender, e)
    End Sub

    Private Sub DeleteDelays_Click(sender As Object, e As EventArgs)
        RaiseEvent DeleteDelaysPressed(sender, e)
    End Sub

    Private Sub EditDelays_Click(sender As Object, e As EventArgs)
        RaiseEvent EditDelaysPressed(sender, e)
    End Sub

    Private Sub EditDelayNumbers_Click(sender As Object, e As EventArgs)
        RaiseEvent EditDelayNumbersPressed(sender, e)
    End Sub

#End Region

End Class

End Namespace
