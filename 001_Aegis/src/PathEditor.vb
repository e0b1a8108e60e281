' Lets the user edit a project path's vertices in a bound grid and pushes the result back into the
' active project's CAD paths. The constructor copies the path's points into a list of
' PolylineCoordinate rows, and every edit (add, remove, extend, cell change) mutates that list,
' then rebinds the grid and recomputes the length shown from a throwaway path. ReplacePath swaps
' the path currently in the project for a new one and remembers it, so Apply can run any number of
' times. On close, OK commits the grid once more, while any other close restores the path the
' editor was opened with.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid
Imports calmeZo.Aegis.UI
Imports CalteNor.Common.BindingComponents
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units

Public Class PathEditor

    Partial Public Class PolylineCoordinate
        Implements INotifyPropertyChanged

        Public Sub New()
        End Sub

        Public Sub New(x As Double, y As Double, z As Double)
            _x = x
            _y = y
            _z = z
        End Sub

        Private _x As Double
        Public Property x As Double
            Get
                Return _x
            End Get
            Set(value As Double)
                If Me._x <> value Then
                    Me._x = value
                    OnPropertyChanged(PI_X)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Each PI_ constant equals its property name, so it doubles as the PropertyChanged
        ''' argument the binding listens for.
        ''' </summary>
        Public Const PI_X As String = "x"
        Private _y As Double
        Public Property y As Double
            Get
                Return _y
            End Get
            Set(value As Double)
                If Me._y <> value Then
                    Me._y = value
                    OnPropertyChanged(PI_Y)
                End If
            End Set
        End Property
        Public Const PI_Y As String = "y"
        Private _z As Double
        Public Property z As Double
            Get
                Return _z
            End Get
            Set(value As Double)
                If Me._z <> value Then
                    Me._z = value
                    OnPropertyChanged(PI_Z)
                End If
            End Set
        End Property
        Public Const PI_Z As String = "z"

        Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Protected Sub OnPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Chooses which end(s) ExtendLine grows; both is handled as start followed by end.
    ''' </summary>
    Enum ExtendPathSide
        start
        [end]
        both
    End Enum

    ''' <summary>
    ''' Supplies color, Id and SourceFile to every path the editor builds, so rebuilt paths keep the
    ''' same identity.
    ''' </summary>
    Private _chosen_path As AegisPath
    Private _polyline_coordinates As List(Of PolylineCoordinate)
    ''' <summary>
    ''' Kept untouched so closing without OK can put it back, even after one or more Apply clicks.
    ''' </summary>
    Private _original_path As AegisPath
    Private length_converter As LengthConverter

    ''' <summary>
    ''' The path object the editor last placed in the project, which the next ReplacePath must
    ''' remove.
    ''' </summary>
    Protected _current_path As AegisPath
    Protected _is_reference_line As Boolean

    ''' <summary>The form alone, for the designer; derived editors call New(globalSettings, path).</summary>
    Protected Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Edits the vertices of a project path in a grid; the path in the project is replaced on
    ''' Apply and OK, and put back as it was on Cancel.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, path As AegisPath)
        MyBase.New(globalSettings)
        InitializeComponent()
        ' All three path fields start on the same object and only _current_path moves afterwards.
        _chosen_path = path
        _original_path = path
        _current_path = path
        ' The points are copied into new rows, so grid edits never touch the original path until a
        ' replace.
        _polyline_coordinates = New List(Of PolylineCoordinate)(path.points.Select(Function(p) New PolylineCoordinate(p.x, p.y, p.z)))
        AddHandler FormClosing, AddressOf PathEditor_FormClosing
        AddHandler CoordinateGrid.AfterEdit, AddressOf CoordinateGrid_AfterEdit
        AddHandler CoordinateGrid.SelectionChanged, AddressOf CoordinateGrid_SelectionChanged
        RefreshGrid()
        UpdateLineLengthTextbox()
        EnableDisableRemoveButton()
    End Sub

    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub btn_apply_Click(sender As Object, e As EventArgs) Handles btn_apply.Click
        ReplacePath(ConvertGridToPath())
    End Sub

    ''' <summary>
    ''' Runs on every close, so the X button or Escape also take the restore branch because
    ''' DialogResult is not OK.
    ''' </summary>
    Private Sub PathEditor_FormClosing(sender As Object, e As FormClosingEventArgs)
        If DialogResult = DialogResult.OK Then
            ReplacePath(ConvertGridToPath())
        Else
            ReplacePath(_original_path)
        End If
    End Sub

    Private Sub InitializeGrid()
        ' The three columns show feet values through a feet-to-inch converter, rounded to the
        ' nearest thousandth.
        With CoordinateGrid
            .ClearColumns()

            .AddUnitBindingColumn(My.Resources.UI_Strings.String859, NameOf(PolylineCoordinate.x), Rounding.GetRoundingToNearestThousandth(), New LengthConverter(UUBase.Common.Math.Units.Length.Unit.FT, UUBase.Common.Math.Units.Length.Unit.IN), True, True, StringAlignment.Center, StringAlignment.Far, False, True)
            .AddUnitBindingColumn(My.Resources.UI_Strings.String860, NameOf(PolylineCoordinate.y), Rounding.GetRoundingToNearestThousandth(), New LengthConverter(UUBase.Common.Math.Units.Length.Unit.FT, UUBase.Common.Math.Units.Length.Unit.IN), True, True, StringAlignment.Center, StringAlignment.Far, False, True)
            .AddUnitBindingColumn(My.Resources.UI_Strings.String861, NameOf(PolylineCoordinate.z), Rounding.GetRoundingToNearestThousandth(), New LengthConverter(UUBase.Common.Math.Units.Length.Unit.FT, UUBase.Common.Math.Units.Length.Unit.IN), True, True, StringAlignment.Center, StringAlignment.Far, False, True)
        End With
    End Sub
    Private Sub GridContextMenuStrip_Opening(sender As Object, e As CancelEventArgs) Handles GridContextMenuStrip.Opening
        DeleteToolStripMenuItem.Enabled = CoordinateGrid.SelectedElementsCount > 0
    End Sub

    ''' <summary>
    ''' The new vertex duplicates the last one, which adds a zero-length segment until it is edited;
    ''' an empty list starts at the origin.
    ''' </summary>
    Private Sub AddVertex()
        If Not _polyline_coordinates.Count > 0 Then
            _polyline_coordinates.Add(New PolylineCoordinate(0, 0, 0))
        Else
            Dim last_pi = _polyline_coordinates.Last
            _polyline_coordinates.Add(New PolylineCoordinate(last_pi.x, last_pi.y, last_pi.z))
        End If

        RefreshGrid()

        UpdateLineLengthTextbox()

    End Sub

    ''' <summary>
    ''' A removal happens only while at least three rows remain, so the path never drops below two
    ''' vertices. With three rows and two selected, the first removal leaves two and the second is
    ''' skipped.
    ''' </summary>
    Private Sub RemoveSelectedVertices()
        If CoordinateGrid.SelectedElementsCount <> 0 Then
            For Each [cobj] In CoordinateGrid.SelectedElements
                Dim cbud = DirectCast([cobj], PolylineCoordinate)
                If _polyline_coordinates.Count - 1 >= 2 Then
                    _polyline_coordinates.Remove(cbud)
                End If

            Next
            RefreshGrid()
            UpdateLineLengthTextbox()
        End If
    End Sub

    Private Sub AddToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddToolStripMenuItem.Click
        AddVertex()
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        RemoveSelectedVertices()
    End Sub

    Private Sub AddNewVertexButton_Click(sender As Object, e As EventArgs) Handles AddNewVertextButton.Click
        AddVertex()
    End Sub

    Private Sub RemoveVertexButton_Click(sender As Object, e As EventArgs) Handles RemoveSelectedVertexButton.Click
        RemoveSelectedVertices()
    End Sub

    ''' <summary>
    ''' Writes the path Id on the first line, then one line per vertex, with the delimiter after x
    ''' and y plus a space, e.g. a tab gives "1.5&lt;tab&gt; 2&lt;tab&gt; 0". Values are the
    ''' unrounded doubles formatted by ToString.
    ''' </summary>
    Private Sub CopyCoordinates(delimeter As String)

        Dim builder As New Text.StringBuilder

        builder.AppendLine(_chosen_path.Id)

        For Each c As PolylineCoordinate In _polyline_coordinates
            builder.AppendLine(String.Format("{0}{3} {1}{3} {2}", c.x.ToString, c.y.ToString, c.z.ToString, delimeter))
        Next

        If builder.Length Then
            My.Computer.Clipboard.SetText(builder.ToString)
        End If
    End Sub
    Private Sub CopyToClipboardButton_Click(sender As Object, e As EventArgs) Handles CopyToClipboardButton.Click
        Me.CopyCoordinates(",")
    End Sub

    Private Sub CopyTabDelimitedButton_Click(sender As Object, e As EventArgs) Handles CopyTabDelimitedButton.Click
        Me.CopyCoordinates(ControlChars.Tab)
    End Sub

    Private Sub CSVDelimitedButton_Click(sender As Object, e As EventArgs) Handles CSVDelimitedButton.Click
        Me.CopyCoordinates(",")
    End Sub
    ''' <summary>
    ''' Reads the length from a path rebuilt from the rows; the project is not changed.
    ''' </summary>
    Private Sub UpdateLineLengthTextbox()
        Dim new_path = ConvertGridToPath()

        LineLengthUnitNumericDisplayTextbox.Value = new_path.length

    End Sub

    ''' <summary>
    ''' Adds one new vertex beyond the chosen end, continuing the direction of the end segment by a
    ''' length the user types.
    ''' </summary>
    Private Sub ExtendLine(extension_side As ExtendPathSide)

        ' Extension needs at least two rows, so there is a segment to take a direction from.
        If _global Is Nothing OrElse _global.ActiveProject Is Nothing OrElse _polyline_coordinates.Count <= 1 Then
            Exit Sub
        End If

        ' The zero-length check is made on the path currently in the project, not on the unapplied
        ' rows.
        If _current_path.length = 0 Then
            MessageBox.Show(My.Resources.UI_Strings.str_Cannot_extend_the_line_the_length_of, My.Resources.UI_Strings.str_Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim is_metric As Boolean = _global.ActiveProject.Metric
        Dim unit_name As String = If(is_metric, [Enum].GetName(GetType(Length.Unit), Length.Unit.FT), [Enum].GetName(GetType(Length.Unit), Length.Unit.IN))
        Dim prompt As String = String.Format(My.Resources.UI_Strings.str_Enter_the_desired_length_in_you_would, unit_name.ToLower(), If(extension_side = ExtendPathSide.both, " (both ends)", String.Empty), If(_is_reference_line, My.Resources.UI_Strings.str_reference_line1, My.Resources.UI_Strings.str_line))
        ' Loop bound: both makes two passes (start, then end); a single side makes one.
        Dim last_index As Integer = If(extension_side = ExtendPathSide.both, 1, 0)
        Dim input As String = calmeZo.UI.Controls.Dialogs.DialogFactory.InputBox(prompt, My.Resources.UI_Strings.str_Extend_Polyline, String.Empty, False)
        Dim entered_value As Double
        Dim is_number As Boolean = Double.TryParse(input, entered_value)

        ' Blank input leaves silently; otherwise non-numeric input and values of zero or less each
        ' get their own message.
        If Not is_number OrElse entered_value <= 0 OrElse input = String.Empty Then
            If input = String.Empty Then
                Exit Sub
            ElseIf Not is_number Then
                MessageBox.Show(My.Resources.UI_Strings.str_Invalid_input_Value_cannot_contain, My.Resources.UI_Strings.str_Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf entered_value <= 0 Then
                MessageBox.Show(My.Resources.UI_Strings.str_Invalid_input_Value_cannot_be_less, My.Resources.UI_Strings.str_Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Exit Sub
        End If

        ' Metric input is used as typed; otherwise it goes through length_converter.ConvertToBase
        ' before being applied.
        Dim rounded_value As Double = If(is_metric, entered_value, length_converter.ConvertToBase(entered_value))

        For i As Integer = 0 To last_index
            Dim side As ExtendPathSide
            If last_index <> 0 Then
                If i = 0 Then
                    side = ExtendPathSide.start
                Else
                    side = ExtendPathSide.end
                End If
            Else
                side = extension_side
            End If

            Dim end_pi = If(side = ExtendPathSide.start, Me._polyline_coordinates.First, Me._polyline_coordinates(Me._polyline_coordinates.Count - 1))
            Dim prev_pi = If(side = ExtendPathSide.start, Me._polyline_coordinates(1), Me._polyline_coordinates(Me._polyline_coordinates.Count - 2))
            ' Pointing from the neighbor to the end vertex gives the outward direction. End
            ' (10,0,0) with neighbor (0,0,0) and 5 entered: vector_to_prev_pi is (-10,0,0), its
            ' negated unit is (1,0,0), and the new vertex is (15,0,0).
            Dim vector_to_prev_pi = New Point3(prev_pi.x, prev_pi.y, prev_pi.z) - New Point3(end_pi.x, end_pi.y, end_pi.z)
            Dim unit_vector_prev = (-1 * vector_to_prev_pi).norm()
            Dim vector_to_add = rounded_value * unit_vector_prev
            Dim new_iz = New Point3(end_pi.x, end_pi.y, end_pi.z) + vector_to_add

            ' Reversing, appending and reversing back places the new vertex in front of the first
            ' row, i.e. it prepends.
            If side = ExtendPathSide.start Then
                Me._polyline_coordinates.Reverse()
            End If
            Me._polyline_coordinates.Add(New PolylineCoordinate(new_iz.x, new_iz.y, new_iz.z))
            If side = ExtendPathSide.start Then
                Me._polyline_coordinates.Reverse()
            End If
            ' Rebinding inside the loop means the end pass of both already sees the new start
            ' vertex; with two or more rows the end neighbor is unaffected.
            RefreshGrid()

            UpdateLineLengthTextbox()
        Next

    End Sub
    Private Sub btn_extend_start_Click(sender As Object, e As EventArgs) Handles btn_ext_start.Click
        ExtendLine(ExtendPathSide.start)
    End Sub
    Private Sub btn_extend_end_Click(sender As Object, e As EventArgs) Handles btn_ext_end.Click
        ExtendLine(ExtendPathSide.end)
    End Sub
    Private Sub btn_extend_both_Click(sender As Object, e As EventArgs) Handles btn_ext_both.Click
        ExtendLine(ExtendPathSide.both)
    End Sub
    Private Sub btn_extend_Click(sender As Object, e As EventArgs) Handles btn_extend.Click
        ExtendLine(ExtendPathSide.both)
    End Sub

    ''' <summary>
    ''' The data source is cleared before the columns are rebuilt and then rebound, so the grid
    ''' picks up rows added or removed from the plain list.
    ''' </summary>
    Private Sub RefreshGrid()
        CoordinateGrid.DataSource = Nothing
        InitializeGrid()
        CoordinateGrid.DataSource = _polyline_coordinates
    End Sub

    ''' <summary>
    ''' Overridable, so derived editors can change how a path reaches the project. A path of zero or
    ''' negative length is refused with a message and leaves both the project and _current_path as
    ''' they were.
    ''' </summary>
    Protected Overridable Sub ReplacePath(new_path As AegisPath)
        Dim is_invalid As Boolean = False
        If new_path.length <= 0 Then
            is_invalid = True
        End If

        If is_invalid Then
            MessageBox.Show(My.Resources.UI_Strings.str_Polyline_could_not_be_updated_because, My.Resources.UI_Strings.str_Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The old path is removed before the new one is added; tracking _current_path makes
        ' repeated Apply calls replace, not accumulate.
        Extensions.ProjectExtensions.RemoveLineFromCadPaths(_global.ActiveProject, _current_path)
        _global.ActiveProject.CADPaths.Add(new_path)

        _current_path = new_path
    End Sub

    Private Function ConvertGridToPath() As AegisPath
        Dim points As New List(Of Point3)

        For Each c As PolylineCoordinate In _polyline_coordinates
            points.Add(New Point3(c.x, c.y, c.z))
        Next

        ' Builds a fresh path from the rows in order, reusing color, Id and source file from the
        ' chosen path.
        Return New AegisPath(points, _chosen_path.color, _chosen_path.Id, _chosen_path.SourceFile)
    End Function

#Region "Cell Changes"
    ''' <summary>
    ''' Keeps the length display in step with typed cell values.
    ''' </summary>
    Private Sub CoordinateGrid_CellValueChanged(sender As Object, e As GridCellValueChangedEventArgs) Handles CoordinateGrid.CellValueChanged
        UpdateLineLengthTextbox()
    End Sub
#End Region
#Region "Enable Disable Buttons"

    Private Sub CoordinateGrid_AfterEdit(ByVal sender As Object, ByVal args As Stroma.Grid.AfterEditEventArgs)
        EnableDisableOkButton()
    End Sub
    Private Sub EnableDisableOkButton()
        ' OK needs at least two vertices, the same floor the remove logic keeps.
        btn_ok.Enabled = If(Me._polyline_coordinates.Count < 2, False, True)
    End Sub
    Private Sub CoordinateGrid_SelectionChanged(sender As Object, e As EventArgs)
        EnableDisableRemoveButton()
    End Sub

    Private Sub EnableDisableRemoveButton()
        ' Removal is offered only with a selection and more than two rows; at exactly two any
        ' removal would be refused anyway.
        RemoveSelectedVertexButton.Enabled = (CoordinateGrid.SelectedElementsCount > 0 AndAlso (_polyline_coordinates IsNot Nothing AndAlso _polyline_coordinates.Count > 2))
    End Sub
#End Region
End Class
