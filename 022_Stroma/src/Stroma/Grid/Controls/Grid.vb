' Provides a licensed DotNetBar SuperGrid control with typed column factories, row hover tracking
' and edit handling that turns edited text into numeric values. Edits flow through OnBeforeEdit,
' which may cancel them or seed the editor with the formatted text, and then OnAfterEdit, which
' parses the text back to a Double through the column's angle converter. FormatCellValue and the
' FormatValue overloads format Double cells for display. UnitSuperGrid layers a base-units display
' switch on top and pushes it into its DoubleColumn instances and unit editors. A small event-args
' type and a renderer class share the same license check in their static constructors.
Namespace Stroma.Grid.Controls

#If Not SPGRID_RECORDS Then
  <System.ComponentModel.DesignerCategory("")>
  <System.ComponentModel.LicenseProvider(GetType(Global.Licensing.ProtectedLicenseProvider))>
  Friend Class LicensedSuperGrid
    Inherits DevComponents.DotNetBar.SuperGrid.SuperGridControl

    ''' <summary>
    ''' These string constants name the public properties below, so callers can refer to a property
    ''' without spelling it inline.
    ''' </summary>
    Public Const AllowEditProperty As String = "AllowEdit"
    Public Const CheckboxesProperty As String = "Checkboxes"
    Public Const AllowMultipleSelectionProperty As String = "Allowmultipleselection"
    Private _HotRow As DevComponents.DotNetBar.SuperGrid.GridRow
    Public Const HotRowProperty As String = "HotRow"

    '------------ Constructor -----------------
#Region "Constructor"
    ''' <summary>
    ''' LicenseManager.Validate throws a LicenseException when no license is granted, and the shared
    ''' constructor runs before the first use of the type, so an unlicensed grid can never be
    ''' created.
    ''' </summary>
    Shared Sub New()
      System.ComponentModel.LicenseManager.Validate(GetType(LicensedSuperGrid))
    End Sub
#End Region

    '------------ Properties -----------------
#Region "Properties"
    ''' <summary>
    ''' AllowEdit, CheckBoxes and MultiSelect keep no state of their own; each reads from and writes
    ''' to PrimaryGrid, and writes only when the value actually changes.
    ''' </summary>
    Public Property AllowEdit() As Boolean
      Get
        Return PrimaryGrid.AllowEdit
      End Get
      Set(ByVal value As Boolean)
        If PrimaryGrid.AllowEdit <> value Then
          PrimaryGrid.AllowEdit = value
        End If
      End Set
    End Property
    Public Property CheckBoxes() As Boolean
      Get
        Return PrimaryGrid.CheckBoxes
      End Get
      Set(ByVal value As Boolean)
        If PrimaryGrid.CheckBoxes <> value Then
          PrimaryGrid.CheckBoxes = value
        End If
      End Set
    End Property
    Public Property MultiSelect() As Boolean
      Get
        Return PrimaryGrid.MultiSelect
      End Get
      Set(ByVal value As Boolean)
        If PrimaryGrid.MultiSelect <> value Then
          PrimaryGrid.MultiSelect = value
        End If
      End Set
    End Property
    ''' <summary>
    ''' Holds the row currently under the mouse pointer; OnMouseMove and OnMouseLeave maintain it,
    ''' and it is Nothing whenever the pointer is not over a row.
    ''' </summary>
    Public ReadOnly Property HotRow() As DevComponents.DotNetBar.SuperGrid.GridRow
      Get
        Return _HotRow
      End Get
    End Property
#End Region

    '------------ Private Methods -----------------
#Region "Private Methods"
    ''' <summary>
    ''' Row bounds are in scrolled grid coordinates, so the scroll offsets are subtracted before
    ''' invalidating; for example, a row at Y=200 with VScrollOffset 150 is repainted at client
    ''' Y=50.
    ''' </summary>
    Private Sub InvalidateRow(ByVal row As DevComponents.DotNetBar.SuperGrid.GridRow)
      Dim hotRowRectangle As Rectangle
      hotRowRectangle = row.Bounds
      hotRowRectangle.Offset(-HScrollOffset, -VScrollOffset)
      Me.Invalidate(hotRowRectangle)
    End Sub
    ''' <summary>
    ''' A data error is ignored when its inner exception is a FormatException or the error itself is
    ''' an ArgumentOutOfRangeException; any other error, including one with no exception attached,
    ''' is thrown again wrapped around the original exception.
    ''' </summary>
    Private Sub HandleDataError(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.SuperGrid.GridDataErrorEventArgs) Handles Me.DataError
      If e.Exception IsNot Nothing Then
        If TypeOf e.Exception.InnerException Is System.FormatException Then Return
        If TypeOf e.Exception Is System.ArgumentOutOfRangeException Then Return
      End If
      Throw New System.Exception("", e.Exception)
    End Sub
#End Region

    '------------ Protected Methods -----------------
#Region "Protected Methods"
    ''' <summary>
    ''' Cancels every edit while AllowEdit is False, so columns that allow editing still stay
    ''' read-only at the grid level.
    ''' </summary>
    Protected Overridable Sub OnBeforeEdit(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.SuperGrid.GridEditEventArgs) Handles Me.BeginEdit
      If Not Me.AllowEdit Then
        e.Cancel = True
        Return
      End If

      ' Angle cells start the editor with their displayed text rather than the raw Double, so the
      ' user edits the same form they see, and OnAfterEdit parses that text back.
      If TypeOf e.GridCell.GridColumn Is AngleGridColumn Then
        e.EditControl.EditorValue = e.GridCell.FormattedValue
      End If
    End Sub
    ''' <summary>
    ''' Converts the edited angle text to a Double; a result of NaN cancels the edit, so the cell
    ''' keeps its previous value.
    ''' </summary>
    Protected Overridable Sub OnAfterEdit(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.SuperGrid.GridEditEventArgs) Handles Me.EndEdit
      Dim column As AngleGridColumn
      Dim editString As String
      Dim value As Double

      If TypeOf e.GridCell.GridColumn Is AngleGridColumn Then
        column = CType(e.GridCell.GridColumn, AngleGridColumn)
        editString = e.EditControl.EditorValue.ToString
        value = 0.0
        ' With no converter, plain Double parsing is used and text such as "abc" becomes NaN.
        ' Otherwise the converter parses the text, and its second argument follows the column's
        ' IsAngleEnabled flag.
        If column.GetAngleConverter() Is Nothing Then
          If Not Double.TryParse(editString, value) Then value = Double.NaN
        ElseIf Not column.IsAngleEnabled() Then
          value = column.GetAngleConverter().Parse(editString, False)
        Else
          value = column.GetAngleConverter().Parse(editString, True)
        End If
        If Double.IsNaN(value) Then
          e.Cancel = True
          Exit Sub
        Else
          e.EditControl.EditorValue = value
        End If
        ' Writes the parsed Double, not the typed text, back into the cell.
        e.GridCell.UpdateCellValue(e.EditControl)
      End If
    End Sub
    ''' <summary>
    ''' Reformats a cell only when its current formatted text parses as a Double and its underlying
    ''' value is a Double; other cells keep their default text.
    ''' </summary>
    Public Sub FormatCellValue(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.SuperGrid.GridGetCellFormattedValueEventArgs)
      Dim v As Double
      If Double.TryParse(e.FormattedValue, v) Then
        If TypeOf e.GridCell.Value Is Double Then
          If TypeOf e.GridCell.GridColumn Is RoundingColumn Then
            Dim roundingCol As RoundingColumn
            roundingCol = CType(e.GridCell.GridColumn, RoundingColumn)
            e.FormattedValue = FormatValue(v, roundingCol)
          ElseIf TypeOf e.GridCell.GridColumn Is AngleGridColumn Then
            Dim angleCol As AngleGridColumn
            angleCol = CType(e.GridCell.GridColumn, AngleGridColumn)
            e.FormattedValue = FormatValue(v, angleCol)
          End If
        End If
      End If
    End Sub

    ''' <summary>
    ''' NaN shows as blank. Otherwise the column's RoundingProvider produces the text, or
    ''' Double.ToString is used when the column has no provider. UnitSuperGrid overrides this
    ''' overload to convert units first.
    ''' </summary>
    Protected Overridable Function FormatValue(ByVal value As Double, ByVal col As RoundingColumn) As String
      Dim formattedValue As String
      If Double.IsNaN(value) Then
        formattedValue = String.Empty
      Else
        If col.RoundingProvider IsNot Nothing Then
          formattedValue = col.RoundingProvider.RoundToString(value)
        Else
          formattedValue = value.ToString
        End If
      End If
      Return formattedValue
    End Function
    ''' <summary>
    ''' Picks the formatting path in the same order as OnAfterEdit's parsing (NaN, then no
    ''' converter, then the angle-enabled flag), so text that is displayed and then edited goes back
    ''' through the matching Parse call.
    ''' </summary>
    Protected Overridable Function FormatValue(ByVal value As Double, ByVal col As AngleGridColumn) As String
      Dim formattedValue As String
      If Double.IsNaN(value) Then
        formattedValue = String.Empty
      ElseIf col.GetAngleConverter() Is Nothing Then
        formattedValue = value.ToString
      ElseIf Not col.IsAngleEnabled() Then
        formattedValue = col.GetAngleConverter().Format(value, False, Nothing, False)
      Else
        formattedValue = col.GetAngleConverter().Format(value, True, Nothing, False)
      End If
      Return formattedValue
    End Function
    ''' <summary>
    ''' Calls the base handler first, then hit-tests in grid coordinates: client point (10, 40) with
    ''' VScrollOffset 100 is tested at (10, 140).
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
      Dim newhot As DevComponents.DotNetBar.SuperGrid.GridElement
      MyBase.OnMouseMove(e)
      newhot = Me.PrimaryGrid.GetElementAt(e.X + HScrollOffset, e.Y + VScrollOffset)
      ' The old row is repainted before the field changes so its highlight is cleared, and the new
      ' row is repainted so it gets drawn as hot; when the pointer stays on the same row, that row
      ' is simply repainted twice.
      If _HotRow IsNot Nothing Then
        InvalidateRow(_HotRow)
      End If
      If TypeOf newhot Is DevComponents.DotNetBar.SuperGrid.GridRow Then
        _HotRow = CType(newhot, DevComponents.DotNetBar.SuperGrid.GridRow)
        If _HotRow IsNot Nothing Then
          InvalidateRow(_HotRow)
        End If
      Else
        _HotRow = Nothing
      End If
    End Sub
    ''' <summary>
    ''' Clears the hot row when the pointer leaves the control, so no row stays highlighted.
    ''' </summary>
    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
      MyBase.OnMouseLeave(e)
      If _HotRow IsNot Nothing Then
        InvalidateRow(_HotRow)
      End If
      _HotRow = Nothing
    End Sub
    ''' <summary>
    ''' Key presses made while Ctrl is held never reach the base grid, so Ctrl shortcuts do not type
    ''' characters into cells.
    ''' </summary>
    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
      If (System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Control) <> System.Windows.Forms.Keys.Control Then
        MyBase.OnKeyPress(e)
      End If
    End Sub
#End Region

    '------------ Public Methods -----------------
#Region "Public Methods"
#Region "Data bound columns"

    ''' <summary>
    ''' Adds an unbound fill-width column with default editing settings and does not check whether
    ''' the grid is data bound.
    ''' </summary>
    Public Function AddBasicColumn(ByVal caption As String) As DevComponents.DotNetBar.SuperGrid.GridColumn
      Dim col As DevComponents.DotNetBar.SuperGrid.GridColumn
      col = New DevComponents.DotNetBar.SuperGrid.GridColumn(caption)
      With col
        .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill
      End With
      Me.PrimaryGrid.Columns.Add(col)
      Return col
    End Function
    Public Function AddColumn(ByVal caption As String, ByVal bindingName As String, ByVal editorType As System.Type) As DevComponents.DotNetBar.SuperGrid.GridColumn
      Dim col As DevComponents.DotNetBar.SuperGrid.GridColumn
      ' Columns may only be added before a DataSource is set, and turning off AutoGenerateColumns
      ' makes the explicitly added columns the only ones once data is bound.
      If Me.PrimaryGrid.DataSource Is Nothing Then
        Me.PrimaryGrid.AutoGenerateColumns = False
      Else
        Throw New System.Exception("Create Column: Grid is data bound")
      End If
      col = New DevComponents.DotNetBar.SuperGrid.GridColumn(caption)
      With col
        .DataPropertyName = bindingName
        .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill
        ' This parses as (editorType Is Nothing) = False, so the column is editable exactly when
        ' an editor type is given.
        .AllowEdit = editorType Is Nothing = False
      End With
      If editorType IsNot Nothing Then col.EditorType = editorType
      Me.PrimaryGrid.Columns.Add(col)
      Return col
    End Function
    ''' <summary>
    ''' Defaults the editor to TextBox, so columns made through this overload are always editable.
    ''' </summary>
    Public Function AddColumn(ByVal caption As String, ByVal bindingName As String) As DevComponents.DotNetBar.SuperGrid.GridColumn
      Return AddColumn(caption, bindingName, GetType(System.Windows.Forms.TextBox))
    End Function
    ''' <summary>
    ''' Unlike AddColumn, this does not check DataSource. The isRatio flag goes to SetAngleEnabled,
    ''' and the angle-enabled flag later chooses the second argument of the converter's Parse and
    ''' Format calls.
    ''' </summary>
    Public Function AddAngleColumn(ByVal caption As String, ByVal dataPropertyName As String, ByVal unitConverter As UUBase.Common.Math.IAngleConverter, ByVal isRatio As Boolean) As AngleGridColumn
      Dim col As AngleGridColumn
      col = New AngleGridColumn(caption, unitConverter)
      With col
        .DataPropertyName = dataPropertyName
        .AllowEdit = True
        .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill
      End With
      col.SetAngleEnabled(isRatio)
      Me.PrimaryGrid.Columns.Add(col)
      Return col
    End Function
    ''' <summary>
    ''' Each tuple in menuItems pairs a string with an object value and is handed straight to
    ''' ChoiceColumn. Width is set to 35 before AutoSizeMode is set to Fill.
    ''' </summary>
    Public Function AddChoiceColumn(ByVal caption As String, ByVal dataPropertyName As String, ByVal menuItems As System.Tuple(Of String, Object)()) As ChoiceColumn
      Dim col As ChoiceColumn

      col = New ChoiceColumn(caption, menuItems)
      With col
        .DataPropertyName = dataPropertyName
        .Width = 35
        .AllowEdit = True
        .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill
      End With
      Me.PrimaryGrid.Columns.Add(col)
      Return col

    End Function
    ''' <summary>
    ''' Same settings as AddChoiceColumn but with a plain DefaultGridColumn and no menu items.
    ''' </summary>
    Public Function AddSimpleColumn(ByVal caption As String, ByVal dataPropertyName As String) As DefaultGridColumn
      Dim col As DefaultGridColumn

      col = New DefaultGridColumn(caption)
      With col
        .DataPropertyName = dataPropertyName
        .Width = 35
        .AllowEdit = True
        .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill
      End With
      Me.PrimaryGrid.Columns.Add(col)
      Return col
    End Function
    ''' <summary>
    ''' Cells in this column are formatted through FormatValue(Double, RoundingColumn) with the
    ''' given rounding.
    ''' </summary>
    Public Function AddRoundingColumn(ByVal caption As String, ByVal dataPropertyName As String, ByVal rounding As UUBase.Common.Math.Rounding) As RoundingColumn
      Dim col As RoundingColumn

      col = New RoundingColumn(caption, rounding)
      With col
        .DataPropertyName = dataPropertyName
        .AllowEdit = True
        .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill
      End With
      Me.PrimaryGrid.Columns.Add(col)
      Return col
    End Function
#End Region
#End Region

  End Class
#End If

#Region ""
#If Not SPGRID_RECORDS Then
  ''' <summary>
  ''' Extends the licensed grid with a grid-wide base-units switch through IBaseOrTargetUnit, and
  ''' its shared constructor repeats the license check for this type.
  ''' </summary>
  <System.ComponentModel.LicenseProvider(GetType(Global.Licensing.ProtectedLicenseProvider))>
  Friend Class UnitSuperGrid
    Inherits LicensedSuperGrid

    Implements UUBase.Common.Math.Units.IBaseOrTargetUnit

    '------------ Members -----------------
    Private _DisplayBaseUnits As Boolean
    Private _SignificantFigures As Integer

    '------------ Constructor -----------------
#Region "Constructor"
    Shared Sub New()
      System.ComponentModel.LicenseManager.Validate(GetType(UnitSuperGrid))
    End Sub
    Public Sub New()
      MyBase.New()
    End Sub

#End Region

    '------------ Public Methods -----------------
#Region "Public Methods"
#Region "SI columns"
    ''' <summary>
    ''' Create a column that displays values through a unit converter
    ''' </summary>
    ''' <param name="caption">Column header text</param>
    ''' <param name="dataPropertyName">Data property name</param>
    ''' <param name="veneerRounding">Veneer string rounding, or Nothing for round trip.</param>
    ''' <param name="unitConverter">Unit converter, if any</param>
    ''' <param name="showZeroValue">True if the column should display zero values.</param>
    ''' <returns>The new column</returns>
    Public Function AddUnitColumn(ByVal caption As String, ByVal dataPropertyName As String, ByVal veneerRounding As UUBase.Common.Math.Rounding, ByVal unitConverter As UUBase.Common.Math.Units.UnitConverter, ByVal showZeroValue As Boolean) As DevComponents.DotNetBar.SuperGrid.GridColumn
      ' Uses the same data-bound guard as AddColumn. The new DoubleColumn copies the grid's
      ' current base-units flag, so columns added after DisplayBaseUnits is set match the existing
      ' ones.
      Dim col As Stroma.Grid.DoubleColumn
      If Me.PrimaryGrid.DataSource Is Nothing Then
        Me.PrimaryGrid.AutoGenerateColumns = False
      Else
        Throw New System.Exception("Create Column: Grid is data bound")
      End If
      col = New Stroma.Grid.DoubleColumn(caption)
      With col
        .RoundingProvider = veneerRounding
        .UnitConverter = unitConverter
        .DataPropertyName = dataPropertyName
        .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill
        .DisplayUnitsInHeader = True
        .IgnoreText = "-"
        .ShowZeroValue = showZeroValue
        .DisplayBaseUnits = _DisplayBaseUnits
        .RoundWhenCellEditable = True
      End With
      Me.PrimaryGrid.Columns.Add(col)
      Return col

    End Function
#End Region
    ''' <summary>
    ''' Only for a UnitColumn while base units are off, the stored base value is converted with
    ''' ConvertFromBase before it is rounded or printed; for example, if the converter maps 1000 to
    ''' 1, the cell shows "1". All other cases fall through to the base formatting.
    ''' </summary>
    Protected Overrides Function FormatValue(ByVal value As Double, ByVal col As RoundingColumn) As String
      Dim formattedValue As String
      If TypeOf col Is UnitColumn And Not _DisplayBaseUnits Then
        Dim unitCol As UnitColumn
        unitCol = CType(col, UnitColumn)
        If unitCol.RoundingProvider Is Nothing Then
          Dim v As Double
          v = unitCol.UnitConverter.ConvertFromBase(value)
          formattedValue = v.ToString
        Else
          formattedValue = unitCol.RoundingProvider.RoundToString(unitCol.UnitConverter.ConvertFromBase(value))
        End If
      Else
        formattedValue = MyBase.FormatValue(value, col)
      End If
      Return formattedValue
    End Function

#End Region
    ''' <summary>Use base units to display all value.</summary>
    Public Property DisplayBaseUnits() As Boolean Implements UUBase.Common.Math.Units.IBaseOrTargetUnit.DisplayBaseUnits
      Get
        Return _DisplayBaseUnits
      End Get
      Set(ByVal value As Boolean)
        Dim col As Object
        ' Setting the same value again does nothing. A change is copied to every DoubleColumn
        ' currently in PrimaryGrid.Columns, and the whole control is invalidated so every cell
        ' repaints in the new units.
        If value <> _DisplayBaseUnits Then
          _DisplayBaseUnits = value
          For Each col In Me.PrimaryGrid.Columns
            If TypeOf (col) Is Stroma.Grid.DoubleColumn Then
              CType(col, Stroma.Grid.DoubleColumn).DisplayBaseUnits = _DisplayBaseUnits
            End If
          Next col
          Me.Invalidate()
        End If
      End Set
    End Property

    ''' <summary>
    ''' Runs the base checks first, so the AllowEdit cancel and the angle seeding still apply, then
    ''' gives any UnitEditControl editor the grid's current base-units mode. The editor is
    ''' configured even when the base handler has cancelled the edit.
    ''' </summary>
    Protected Overrides Sub OnBeforeEdit(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.SuperGrid.GridEditEventArgs)
      MyBase.OnBeforeEdit(sender, e)
      If TypeOf e.EditControl Is UnitEditControl Then
        Dim editor As UnitEditControl
        editor = CType(e.EditControl, UnitEditControl)
        If TypeOf e.GridCell.GridColumn Is UnitColumn Then
          Dim col As UnitColumn
          col = CType(e.GridCell.GridColumn, UnitColumn)
        End If
        editor.DisplayBaseUnits = _DisplayBaseUnits
      End If
    End Sub
    ''' <summary>
    ''' Adds nothing to the base behaviour; parsing stays in LicensedSuperGrid.OnAfterEdit.
    ''' </summary>
    Protected Overrides Sub OnAfterEdit(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.SuperGrid.GridEditEventArgs)
      MyBase.OnAfterEdit(sender, e)
    End Sub

  End Class
#End If
#End Region
End Namespace

Namespace Stroma.Grid
#If Not SPGRID_RECORDS Then
  <System.ComponentModel.LicenseProvider(GetType(Global.Licensing.ProtectedLicenseProvider))>
  Public Class ValueFormattingEventArgs
    Inherits EventArgs

    '------------ Members ------------------
    Private _Value As Object
    Private _DataItem As Object
    Private _DataPropertyName As String
    Private _ColumnDescription As String
    Private _RowIndex As Integer

    '------------ Constructor -----------------
    Shared Sub New()
      System.ComponentModel.LicenseManager.Validate(GetType(ValueFormattingEventArgs))
    End Sub
    ''' <summary>
    ''' Captures the cell's value together with its data item, property name, column description and
    ''' row index; only Value can be changed afterwards, so a handler can replace the value while
    ''' the context stays fixed.
    ''' </summary>
    Public Sub New(ByVal value As Object, ByVal dataItem As Object, ByVal dataPropertyName As String, ByVal columnDescription As String, ByVal rowIndex As Integer)
      _Value = value
      _DataItem = dataItem
      _DataPropertyName = dataPropertyName
      _ColumnDescription = columnDescription
      _RowIndex = rowIndex
    End Sub

    '------------ Read-only properties -----------------
    Public ReadOnly Property DataItem() As Object
      Get
        Return _DataItem
      End Get
    End Property
    Public ReadOnly Property DataPropertyName() As String
      Get
        Return _DataPropertyName
      End Get
    End Property
    Public ReadOnly Property ColumnDescription() As String
      Get
        Return _ColumnDescription
      End Get
    End Property
    Public ReadOnly Property [RowIndex]() As Integer
      Get
        Return _RowIndex
      End Get
    End Property

    '------------ Read/write properties -----------------
    Public Property Value() As Object
      Get
        Return _Value
      End Get
      Set(ByVal value As Object)
        _Value = value
      End Set
    End Property

  End Class
#End If
End Namespace

Namespace Stroma.Grid
#If Not SPGRID_RECORDS Then
  <System.ComponentModel.LicenseProvider(GetType(Global.Licensing.ProtectedLicenseProvider))>
  Public Class YellowHighlightRenderer

    ''' <summary>
    ''' The class has no members other than this shared constructor, which validates the license on
    ''' first use just as the grid types do.
    ''' </summary>
    Shared Sub New()
      System.ComponentModel.LicenseManager.Validate(GetType(YellowHighlightRenderer))
    End Sub

  End Class
#End If
End Namespace
