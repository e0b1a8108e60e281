Imports DevComponents.DotNetBar.SuperGrid
Imports UU_IO.Surpac
Imports calmeZo.Utilities

''' <summary>
''' Edits the Surpac string record options of the options window: the tab picked names the record
''' (hole collars, toes, pivots, holes, ring markers, laser lines, reference line, collar
''' centroid); its string number and its descriptions (one grid row a D value) are shown and
''' edited, and OK writes them all back to the options file.
''' </summary>
Public Class SurpacStringRecordOptionSettingsController

    Private ReadOnly _options As AvailableSurpacStringRecordOptions
    Private ReadOnly _grid As SuperGridControl
    Private ReadOnly _stringNumber As DevComponents.Editors.IntegerInput
    Private _current As SurpacStringRecordOption

    Public Sub New(options As AvailableSurpacStringRecordOptions, grid As SuperGridControl, stringNumber As DevComponents.Editors.IntegerInput)
        _options = options
        _grid = grid
        _stringNumber = stringNumber
        _grid.PrimaryGrid.Columns.Clear()
        _grid.PrimaryGrid.Columns.Add(New GridColumn("Description") With {.HeaderText = "Description", .AutoSizeMode = ColumnAutoSizeMode.Fill})
        Show(_options.HoleCollars)
    End Sub

    Public ReadOnly Property Options As AvailableSurpacStringRecordOptions
        Get
            Return _options
        End Get
    End Property

    ''' <summary>The record shown now.</summary>
    Public ReadOnly Property CurrentOption As SurpacStringRecordOption
        Get
            Return _current
        End Get
    End Property

    Public Sub HoleCollarsTabClicked()
        Show(_options.HoleCollars)
    End Sub

    Public Sub HoleToesTabClicked()
        Show(_options.HoleToes)
    End Sub

    Public Sub HolePivotsTabClicked()
        Show(_options.HolePivots)
    End Sub

    Public Sub HolesTabClicked()
        Show(_options.Holes)
    End Sub

    Public Sub RingMarkersTabClicked()
        Show(_options.RingMarkers)
    End Sub

    Public Sub LaserLineMarkersTabClicked()
        Show(_options.LaserLines)
    End Sub

    Public Sub ReferenceLineTabClicked()
        Show(_options.ReferenceLine)
    End Sub

    Public Sub CollarCentroidTabClicked()
        Show(_options.CollarCentroid)
    End Sub

    ''' <summary>Adds a description row holding the text (a keyword, or empty for free text).</summary>
    Public Sub AddNewDescriptionRow(text As String)
        _grid.PrimaryGrid.Rows.Add(New GridRow(text))
    End Sub

    ''' <summary>Removes the selected description rows.</summary>
    Public Sub RemoveDescriptionRow()
        For Each row As GridRow In _grid.PrimaryGrid.GetSelectedRows().OfType(Of GridRow)().ToList()
            _grid.PrimaryGrid.Rows.Remove(row)
        Next
    End Sub

    ''' <summary>
    ''' Takes the shown record's edits and writes every record to the options file. A failed write
    ''' is told to the user and returns False.
    ''' </summary>
    Public Function SaveSettingsToFile(owner As IWin32Window) As Boolean
        Keep()
        Try
            _options.Save()
            Return True
        Catch ex As Exception
            MessageBox.Show(owner, ex.Message, My.Resources.UI_Strings.str_Error_Opening_Settings_File, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>Keeps the shown record's edits, then shows the other record.</summary>
    Private Sub Show(item As SurpacStringRecordOption)
        Keep()
        If item Is Nothing Then Return
        _current = item
        _stringNumber.Value = item.StringNumber
        _grid.PrimaryGrid.Rows.Clear()
        If item.DValues IsNot Nothing Then
            For Each value In item.DValues
                AddNewDescriptionRow(value)
            Next
        End If
    End Sub

    Private Sub Keep()
        If _current Is Nothing Then Return
        _current.StringNumber = _stringNumber.Value
        _current.DValues = _grid.PrimaryGrid.Rows.OfType(Of GridRow)().Select(Function(r) If(r.Cells(0).Value, String.Empty).ToString()).ToList()
    End Sub

End Class
