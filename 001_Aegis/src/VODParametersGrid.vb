' A user control that shows one set of VODParameters as an eleven-row grid: five read-only derived
' quantities (critical and ideal diameter and velocity, density) above six editable terms, with an
' optional column of best-fit values. Each row is a private ParameterRow held in m_Rows, a
' BindingList bound to PrimaryGrid. Assigning VODParameters or BestFitParameters first clears the
' rows to NaN, then rebinds the grid, then copies the new numbers in. Edits travel the other way:
' a real change to an editable row's BaseValue raises its TextChanged event, and the handler for
' that row writes the value into one property of the current VODParameters. Rebinding rebuilds the
' grid rows, so row visibility is applied again after every data binding.
Imports DevComponents.DotNetBar.SuperGrid
Imports calmeZo.Aegis.Base
Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports UUBase.Common.Math
Imports UUBase.Common.Core
Imports CalteNor

Public Class VODParametersGrid
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Built in VODParametersGrid_Setup and bound through DataPropertyName to the Title, Value and
    ''' BestFitValue properties of ParameterRow.
    ''' </summary>
    Private Col_Parameter As DevComponents.DotNetBar.SuperGrid.GridColumn
    Private Col_CurveValue As DevComponents.DotNetBar.SuperGrid.GridColumn
    Private Col_BestFitValue As DevComponents.DotNetBar.SuperGrid.GridColumn

    ''' <summary>
    ''' Holds all eleven rows, and its order is the grid's row order. DisplayBaseUnits and both
    ''' reset methods loop over it.
    ''' </summary>
    Private m_Rows As BindingList(Of ParameterRow)

    ''' <summary>
    ''' The six editable rows. Each has a TextChanged handler that writes to VODParameters, and in
    ''' this order each takes its best-fit value from BestFitParameters index 0 to 5.
    ''' </summary>
    Private m_Val_m As ParameterRow
    Private m_Val_n As ParameterRow
    Private m_Val_c As ParameterRow
    Private m_Val_Vi As ParameterRow
    Private m_Val_ViIntercept As ParameterRow
    Private m_Val_VelocityParameter As ParameterRow

    ''' <summary>
    ''' The five derived rows have converters, so their titles carry units. They have no TextChanged
    ''' handlers, so their values only travel from VODParameters into the grid.
    ''' </summary>
    Private m_Val_CriticalDiameter As ParameterRow
    Private m_Val_CriticalVelocity As ParameterRow
    Private m_Val_IdealDiameter As ParameterRow
    Private m_Val_IdealVelocity As ParameterRow
    Private m_Val_Density As ParameterRow

    ''' <summary>
    ''' Set at the end of InitGrid. UpdateGrid reads it to choose between building the rows and
    ''' reloading their values.
    ''' </summary>
    Private m_Initialized As Boolean
    Private m_ShowBestFitColumn As Boolean
    ''' <summary>
    ''' Starts False, so UpdateDisplayedRows hides the five derived rows until
    ''' ShowCriticalAndIdealRows is set True.
    ''' </summary>
    Private m_ShowCriticalAndIdealRows As Boolean
    Private m_VODParams As VODParameters

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        VODParametersGrid_Setup()
    End Sub

    Private Sub VODParametersGrid_Setup()
        Col_Parameter = New GridColumn(My.Resources.UI_Strings.str_Parameter) With {
            .AutoSizeMode = ColumnAutoSizeMode.Fill,
            .ReadOnly = True,
            .EnableFiltering = Tbool.[False],
            .DataPropertyName = "Title"}

        Col_CurveValue = New GridColumn(My.Resources.UI_Strings.str_Curve_Values) With {
            .AutoSizeMode = ColumnAutoSizeMode.AllCells,
            .ReadOnly = False,
            .EnableFiltering = Tbool.[False],
            .NullString = "",
            .DataPropertyName = "Value"}

        ' Starts hidden because m_ShowBestFitColumn is still False at this point. The rounding
        ' provider formats shown values with a 0.01 step.
        Col_BestFitValue = New CalteNor.StromaSuperGrid.Columns.ColumnDouble(My.Resources.UI_Strings.str_Best_Fit_Values) With {
            .RoundingProvider = New UUBase.Common.Math.Rounding(Rounding.RoundingOptions.RoundToNearest, 0.01),
            .ReadOnly = True,
            .Visible = m_ShowBestFitColumn,
            .NullString = "",
            .DataPropertyName = "BestFitValue"}

        With PrimaryGrid
            .ColumnDragBehavior = DevComponents.DotNetBar.SuperGrid.ColumnDragBehavior.None

            .ColumnHeaderClickBehavior = DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior.None

            .SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Cell

            .Columns.Add(Col_Parameter)

            .Columns.Add(Col_CurveValue)

            .Columns.Add(Col_BestFitValue)

            .UseAlternateRowStyle = True
            ' Without this the grid would also add columns for the other public properties of
            ' ParameterRow, such as Increment, IsReadOnly and Units.
            .AutoGenerateColumns = False

            Col_BestFitValue.CellStyles.Default.Padding.Right = 15
        End With

        Col_Parameter.CellStyles.Default.Padding.Left = 15
        ' Reads PrimaryGrid.ReadOnly through IsReadOnly, so the editor matches the grid's current
        ' read-only state.
        ConfigureCurveValueColumn(IsReadOnly)
        Col_CurveValue.CellStyles.Default.Alignment = Alignment.MiddleCenter
        ' A bold copy of the control's own font, made only when the control has a font.
        If Me.Font IsNot Nothing Then
            Col_CurveValue.CellStyles.Default.Font = New System.Drawing.Font(Me.Font, System.Drawing.FontStyle.Bold)
        End If
        Col_BestFitValue.CellStyles.Default.Alignment = Alignment.MiddleCenter
        ' Removing before adding keeps a single subscription if the setup runs again.
        RemoveHandler SuperGridControl1.DataBindingComplete, AddressOf PrimaryGrid_DataBindingComplete
        AddHandler SuperGridControl1.DataBindingComplete, AddressOf PrimaryGrid_DataBindingComplete
        ' Binding m_Rows here leads to DataBindingComplete, so the handler must already be
        ' attached for the first visibility pass to run.
        InitGrid()
    End Sub

    ''' <summary>
    ''' Both states select RowIncrementInPlaceDoubleInput. Its InitializeContext takes the spin step
    ''' from the row being edited.
    ''' </summary>
    Private Sub ConfigureCurveValueColumn(ByVal readonlystatus As Boolean)
        With Col_CurveValue
            If readonlystatus Then
                .EditorType = GetType(RowIncrementInPlaceDoubleInput)
            Else
                .EditorType = GetType(RowIncrementInPlaceDoubleInput)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Creates new ParameterRow objects on every call, replacing the rows held in the fields, then
    ''' binds them to PrimaryGrid.
    ''' </summary>
    Private Sub InitGrid()
        Dim VI_Converter As UUBase.Common.Math.Units.VelocityConverter
        Dim Length_A As UUBase.Common.Math.Units.LengthConverter
        Dim DensityConverter As UUBase.Common.Math.Units.DensityConverter

        ' The editable rows start with 0 as both value and best-fit value. They have no converter,
        ' so they show base units whatever DisplayBaseUnits is. Their increments (0.05, 0.1, 0.05,
        ' 100, 100, 100) become the editor's spin step.
        m_Val_m = New ParameterRow(My.Resources.UI_Strings.String3436, 0, 0, DisplayBaseUnits, 0.05, Nothing)
        ' The m, n, c, Vi slope, Vi intercept and velocity parameter rows feed
        ' VODParameters.m_Term, n_Term, c_Term, Vi_Slope, Vi_Intercept and VelocityParameter, in
        ' that order, through the six handlers attached here.
        AddHandler m_Val_m.TextChanged, AddressOf m_CriticalDiameter_TextChanged
        m_Val_n = New ParameterRow(My.Resources.UI_Strings.String3397, 0, 0, DisplayBaseUnits, 0.1, Nothing)
        AddHandler m_Val_n.TextChanged, AddressOf m_CriticalVelocity_TextChanged
        m_Val_c = New ParameterRow(My.Resources.UI_Strings.String3398, 0, 0, DisplayBaseUnits, 0.05, Nothing)
        AddHandler m_Val_c.TextChanged, AddressOf m_VelocityParameter_TextChanged
        m_Val_Vi = New ParameterRow(My.Resources.UI_Strings.str_Vi_Slope, 0, 0, DisplayBaseUnits, 100, Nothing)
        AddHandler m_Val_Vi.TextChanged, AddressOf m_IdealDiameter_TextChanged
        m_Val_ViIntercept = New ParameterRow(My.Resources.UI_Strings.str_Vi_Intercept, 0, 0, DisplayBaseUnits, 100, Nothing)
        AddHandler m_Val_ViIntercept.TextChanged, AddressOf m_IdealVelocity_TextChanged
        m_Val_VelocityParameter = New ParameterRow(My.Resources.UI_Strings.str_Velocity_Parameter, 0, 0, DisplayBaseUnits, 100, Nothing)
        AddHandler m_Val_VelocityParameter.TextChanged, AddressOf m_Density_TextChanged

        ' Each converter pairs two units. Title and Value choose between the converter's base and
        ' target unit according to DisplayBaseUnits.
        VI_Converter = New UUBase.Common.Math.Units.VelocityConverter(UUBase.Common.Math.Units.Velocity.Unit.Inches_per_Second,
                                                           UUBase.Common.Math.Units.Velocity.Unit.Feet_per_Second)

        Length_A = New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Centimetres,
                                                           UUBase.Common.Math.Units.Length.Unit.Inches)

        DensityConverter = New UUBase.Common.Math.Units.DensityConverter(UUBase.Common.Math.Units.Density.unit.gm_per_cc, UUBase.Common.Math.Units.Density.unit.lb_per_cu_ft)

        ' Derived rows start with a NaN best-fit value because no BestFitParameters entry feeds
        ' them. Length_A is shared by both diameter rows, and VI_Converter by both velocity rows.
        m_Val_CriticalDiameter = New ParameterRow(My.Resources.UI_Strings.str_Critical_Diameter, 0, Double.NaN, DisplayBaseUnits, 0, Length_A) With {.IsReadOnly = True}
        m_Val_CriticalVelocity = New ParameterRow(My.Resources.UI_Strings.str_Critical_Velocity, 0, Double.NaN, DisplayBaseUnits, 0, VI_Converter) With {.IsReadOnly = True}
        m_Val_IdealDiameter = New ParameterRow(My.Resources.UI_Strings.str_Ideal_Diameter, 0, Double.NaN, DisplayBaseUnits, 0, Length_A) With {.IsReadOnly = True}
        m_Val_IdealVelocity = New ParameterRow(My.Resources.UI_Strings.str_Ideal_Velocity, 0, Double.NaN, DisplayBaseUnits, 0, VI_Converter) With {.IsReadOnly = True}
        m_Val_Density = New ParameterRow(My.Resources.UI_Strings.str_Density, 0, Double.NaN, DisplayBaseUnits, 0, DensityConverter) With {.IsReadOnly = True}

        m_Rows = New BindingList(Of ParameterRow)

        ' The derived rows are added first so they sit at the top, where UpdateDisplayedRows can
        ' hide them as a block.
        m_Rows.Add(m_Val_CriticalDiameter)
        m_Rows.Add(m_Val_CriticalVelocity)
        m_Rows.Add(m_Val_IdealDiameter)
        m_Rows.Add(m_Val_IdealVelocity)
        m_Rows.Add(m_Val_Density)

        m_Rows.Add(m_Val_m)
        m_Rows.Add(m_Val_n)
        m_Rows.Add(m_Val_c)
        m_Rows.Add(m_Val_Vi)
        m_Rows.Add(m_Val_ViIntercept)
        m_Rows.Add(m_Val_VelocityParameter)

        PrimaryGrid.DataSource = m_Rows
        m_Initialized = True
    End Sub

    ''' <summary>
    ''' Changes only whether the column is visible. UpdateBestFitValues loads best-fit values
    ''' whether or not it is shown.
    ''' </summary>
    <ComponentModel.DefaultValue(False)>
    Public Property ShowBestFitColumn() As Boolean
        Get
            Return m_ShowBestFitColumn
        End Get
        Set(ByVal bShow As Boolean)
            If bShow <> m_ShowBestFitColumn Then
                m_ShowBestFitColumn = bShow
                Col_BestFitValue.Visible = bShow
            End If
        End Set
    End Property

    <ComponentModel.DefaultValue(True)>
    Public Property ShowCriticalAndIdealRows() As Boolean
        Get
            Return m_ShowCriticalAndIdealRows
        End Get
        Set(ByVal bShow As Boolean)
            ' The new value takes effect at once through UpdateDisplayedRows. The Density row also
            ' needs VODParameters.DensityDefined to be shown.
            If bShow <> m_ShowCriticalAndIdealRows Then
                m_ShowCriticalAndIdealRows = bShow
                UpdateDisplayedRows()
            End If
        End Set
    End Property

    <ComponentModel.DefaultValue(False)>
    Public Property IsReadOnly() As Boolean
        Get
            ' There is no backing field. The state lives in PrimaryGrid.ReadOnly, and the setter
            ' applies the editor choice again.
            Return PrimaryGrid.ReadOnly
        End Get
        Set(ByVal bReadOnly As Boolean)
            PrimaryGrid.ReadOnly = bReadOnly
            ConfigureCurveValueColumn(IsReadOnly)
        End Set
    End Property

    Public Overrides Property DisplayBaseUnits() As Boolean
        Get
            Return MyBase.DisplayBaseUnits
        End Get
        Set(ByVal bValue As Boolean)
            ' Passes the flag to every row, so rows with a converter switch the units in their
            ' Title and Value. Rows without a converter are unaffected.
            MyBase.DisplayBaseUnits = bValue
            For Each v As ParameterRow In m_Rows
                v.DisplayBaseUnits = DisplayBaseUnits
            Next
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property VODParameters() As VODParameters
        Get
            Return m_VODParams
        End Get
        Set(ByVal newVal As VODParameters)
            ' While the current value is Nothing, any assignment, even Nothing again, reloads the
            ' rows and raises PropertyChanged. Otherwise VODParameters.Equals decides, so an equal
            ' object is ignored.
            If m_VODParams Is Nothing OrElse Not m_VODParams.Equals(newVal) Then
                m_VODParams = newVal
                UpdateVODParametersValues()
                OnPropertyChanged(PI_VOD_PARAMETERS)
            End If
        End Set
    End Property

    Public Const PI_VOD_PARAMETERS As String = "VODParameters"

    ''' <summary>
    ''' Entries 0 to 5 are the best-fit values for the rows m, n, c, Vi slope, Vi intercept and
    ''' velocity parameter.
    ''' </summary>
    Private m_VODBestFitParameters As BindingList(Of Double)

    <Browsable(False) _
       , DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property BestFitParameters() As BindingList(Of Double)
        Get
            Return m_VODBestFitParameters
        End Get
        Set(ByVal bflist As BindingList(Of Double))
            ' BindingList compares by reference here. Assigning the same instance again does
            ' nothing, while a new list holding identical numbers still reloads. The ListChanged
            ' subscription moves from the old list to the new one.
            If m_VODBestFitParameters Is Nothing OrElse Not m_VODBestFitParameters.Equals(bflist) Then
                If m_VODBestFitParameters IsNot Nothing Then
                    RemoveHandler m_VODBestFitParameters.ListChanged, AddressOf m_VODBestFitParameters_PropertyChanged
                End If
                m_VODBestFitParameters = bflist
                If Not m_VODBestFitParameters Is Nothing Then
                    AddHandler m_VODBestFitParameters.ListChanged, AddressOf m_VODBestFitParameters_PropertyChanged
                End If
                UpdateBestFitValues()
                OnPropertyChanged(PI_BEST_FIT_PARAMETERS)
            End If
        End Set
    End Property

    Public Const PI_BEST_FIT_PARAMETERS As String = "BestFitParameters"

    Private Sub m_VODBestFitParameters_PropertyChanged(ByVal sender As Object,
                                                       ByVal e As System.ComponentModel.ListChangedEventArgs)
    End Sub

    ''' <summary>
    ''' Each binding rebuilds the grid rows, which drops the Visible flags set earlier, so they are
    ''' set again here.
    ''' </summary>
    Private Sub PrimaryGrid_DataBindingComplete(ByVal sender As Object,
                                                ByVal e As GridDataBindingCompleteEventArgs)
        UpdateDisplayedRows()
    End Sub

    ''' <summary>
    ''' A linear scan of the top-level grid rows that matches on the bound object by reference. It
    ''' returns Nothing when the item has not been bound yet.
    ''' </summary>
    Private Function FindCorrespondingGridRow(ByVal item As ParameterRow) As GridRow
        For Each el As GridElement In PrimaryGrid.Rows
            Dim GridR As GridRow = TryCast(el, GridRow)
            If GridR.DataItem Is item Then
                Return GridR
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Does nothing when the row is not yet in the grid. The next DataBindingComplete sets
    ''' visibility again.
    ''' </summary>
    Private Sub SetRowVisibility(ByVal item As ParameterRow, ByVal visibleStatus As Boolean)
        Dim gr As GridRow
        gr = FindCorrespondingGridRow(item)
        If gr IsNot Nothing Then
            gr.Visible = visibleStatus
        End If
    End Sub

    Private Sub UpdateDisplayedRows()
        SetRowVisibility(m_Val_CriticalDiameter, m_ShowCriticalAndIdealRows)
        SetRowVisibility(m_Val_CriticalVelocity, m_ShowCriticalAndIdealRows)
        SetRowVisibility(m_Val_IdealDiameter, m_ShowCriticalAndIdealRows)
        SetRowVisibility(m_Val_IdealVelocity, m_ShowCriticalAndIdealRows)
        ' For example, with ShowCriticalAndIdealRows True and VODParameters Nothing, four derived
        ' rows are shown and Density stays hidden.
        SetRowVisibility(m_Val_Density, m_ShowCriticalAndIdealRows AndAlso VODParameters IsNot Nothing AndAlso VODParameters.DensityDefined)
    End Sub

    ''' <summary>
    ''' ResetBaseValue sets NaN without raising any event. Setting DataSource to Nothing and back
    ''' forces the grid to read every row again.
    ''' </summary>
    Private Sub ResetVODParameters()
        Dim v As ParameterRow
        For Each v In m_Rows
            If v IsNot Nothing Then
                v.ResetBaseValue()
            End If
        Next
        PrimaryGrid.DataSource = Nothing
        PrimaryGrid.DataSource = m_Rows
    End Sub

    Private Sub ResetBestFitValues()
        Dim v As ParameterRow
        For Each v In m_Rows
            If v IsNot Nothing Then
                v.ResetBestFitValue()
            End If
        Next
        PrimaryGrid.DataSource = Nothing
        PrimaryGrid.DataSource = m_Rows
    End Sub

    ''' <summary>
    ''' Sets visibility first, since the Density row depends on the new VODParameters. Then it
    ''' clears to NaN, rebinds, and copies. Each copied value is compared with NaN, so it counts as
    ''' a change: if m_Term is 0.5, the m row goes from NaN to 0.5, raises TextChanged, and its
    ''' handler writes 0.5 back into VODParameters.m_Term. NaN values raise nothing. Without
    ''' VODParameters the rows stay NaN.
    ''' </summary>
    Public Sub UpdateVODParametersValues()
        UpdateDisplayedRows()
        ResetVODParameters()
        If VODParameters IsNot Nothing Then
            m_Val_m.BaseValue = VODParameters.m_Term
            m_Val_n.BaseValue = VODParameters.n_Term
            m_Val_c.BaseValue = VODParameters.c_Term
            m_Val_Vi.BaseValue = VODParameters.Vi_Slope
            m_Val_ViIntercept.BaseValue = VODParameters.Vi_Intercept
            m_Val_VelocityParameter.BaseValue = VODParameters.VelocityParameter
            m_Val_CriticalDiameter.BaseValue = VODParameters.CriticalDiameter
            m_Val_CriticalVelocity.BaseValue = VODParameters.CriticalVelocity
            m_Val_IdealDiameter.BaseValue = VODParameters.IdealDiameter
            m_Val_IdealVelocity.BaseValue = VODParameters.IdealVelocity
            m_Val_Density.BaseValue = VODParameters.Density
        End If
    End Sub

    ''' <summary>
    ''' Needs at least six entries. Indexes 0 to 5 fill the editable rows, and extra entries are
    ''' ignored. With fewer entries the indexer throws ArgumentOutOfRangeException. Setting
    ''' BestFitValue raises no TextChanged, so best-fit numbers never reach VODParameters. The
    ''' derived rows keep NaN.
    ''' </summary>
    Public Sub UpdateBestFitValues()
        UpdateDisplayedRows()
        ResetBestFitValues()
        If BestFitParameters IsNot Nothing Then
            m_Val_m.BestFitValue = BestFitParameters(0)
            m_Val_n.BestFitValue = BestFitParameters(1)
            m_Val_c.BestFitValue = BestFitParameters(2)
            m_Val_Vi.BestFitValue = BestFitParameters(3)
            m_Val_ViIntercept.BestFitValue = BestFitParameters(4)
            m_Val_VelocityParameter.BestFitValue = BestFitParameters(5)
        End If
    End Sub

    Public Sub UpdateGrid()
        ' Before the setup, this only builds and binds the rows. The values from
        ' VODParameters and BestFitParameters are loaded only on later calls.
        If Not m_Initialized Then
            InitGrid()
        Else
            UpdateVODParametersValues()
            UpdateBestFitValues()
        End If
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Called by the VODParameters and BestFitParameters setters with their PI_ name constants.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    ''' <summary>
    ''' Copies the m row's base-unit value into VODParameters.m_Term. It runs on every real change
    ''' to that row, whether from editing in the grid or from UpdateVODParametersValues, and does
    ''' nothing while VODParameters is Nothing.
    ''' </summary>
    Private Sub m_CriticalDiameter_TextChanged(ByVal sender As Object,
                                               ByVal e As System.EventArgs)
        If VODParameters IsNot Nothing Then
            VODParameters.m_Term = m_Val_m.BaseValue
        End If
    End Sub

    ''' <summary>
    ''' Copies the n row's value into VODParameters.n_Term.
    ''' </summary>
    Private Sub m_CriticalVelocity_TextChanged(ByVal sender As Object,
                                               ByVal e As System.EventArgs)
        If VODParameters IsNot Nothing Then
            VODParameters.n_Term = m_Val_n.BaseValue
        End If
    End Sub

    ''' <summary>
    ''' Copies the c row's value into VODParameters.c_Term.
    ''' </summary>
    Private Sub m_VelocityParameter_TextChanged(ByVal sender As Object,
                                                ByVal e As System.EventArgs)
        If VODParameters IsNot Nothing Then
            VODParameters.c_Term = m_Val_c.BaseValue
        End If
    End Sub

    ''' <summary>
    ''' Copies the Vi slope row's value into VODParameters.Vi_Slope.
    ''' </summary>
    Private Sub m_IdealDiameter_TextChanged(ByVal sender As Object,
                                            ByVal e As System.EventArgs)
        If VODParameters IsNot Nothing Then
            VODParameters.Vi_Slope = m_Val_Vi.BaseValue
        End If
    End Sub

    ''' <summary>
    ''' Copies the Vi intercept row's value into VODParameters.Vi_Intercept.
    ''' </summary>
    Private Sub m_IdealVelocity_TextChanged(ByVal sender As Object,
                                            ByVal e As System.EventArgs)
        If VODParameters IsNot Nothing Then
            VODParameters.Vi_Intercept = m_Val_ViIntercept.BaseValue
        End If
    End Sub

    ''' <summary>
    ''' Copies the velocity parameter row's value into VODParameters.VelocityParameter.
    ''' </summary>
    Private Sub m_Density_TextChanged(ByVal sender As Object,
                                      ByVal e As System.EventArgs)
        If VODParameters IsNot Nothing Then
            VODParameters.VelocityParameter = m_Val_VelocityParameter.BaseValue
        End If
    End Sub

    ''' <summary>
    ''' A double editor that shows NaN as empty text and takes its spin step from the ParameterRow
    ''' bound to the cell.
    ''' </summary>
    Private Class RowIncrementDoubleEditControl
        Inherits DevComponents.DotNetBar.SuperGrid.GridDoubleInputEditControl
        Public Sub New()
            MyBase.New()
        End Sub

        Public Overrides ReadOnly Property EditorFormattedValue As String
            Get
                If Double.IsNaN(Value) Then
                    Return ""
                Else
                    Return MyBase.EditorFormattedValue
                End If
            End Get
        End Property

        Public Overrides Sub InitializeContext(ByVal cell As DevComponents.DotNetBar.SuperGrid.GridCell, ByVal style As DevComponents.DotNetBar.SuperGrid.Style.CellVisualStyle)
            MyBase.InitializeContext(cell, style)
            Dim dati As ParameterRow = TryCast(cell.GridRow.DataItem, ParameterRow)
            If dati IsNot Nothing Then
                ' if we use a limited Increment for the curve value, we should set it here
                Me.Increment = dati.Increment
                ' Unlike in the other controls, we don't do anything with units here - the value is still in Base units
            End If
        End Sub
    End Class

    ''' <summary>
    ''' The editor used by the curve value column. It shows NaN as an empty box and steps by the
    ''' row's Increment.
    ''' </summary>
    Private Class RowIncrementInPlaceDoubleInput
        Inherits CalteNor.InPlaceCellDoubleInputControl

        Public Overrides Sub InitializeContext(ByVal Cell As DevComponents.DotNetBar.SuperGrid.GridCell, ByVal style As DevComponents.DotNetBar.SuperGrid.Style.CellVisualStyle)
            MyBase.InitializeContext(Cell, style)
            Dim itm As ParameterRow = TryCast(Cell.GridRow.DataItem, ParameterRow)
            If itm IsNot Nothing Then
                ' if we use a limited Increment for the curve value, we should set it here
                Me.Increment = itm.Increment
                ' Unlike in the other controls, we don't do anything with units here - the value is still in Base units
            End If
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            ' Tells the editor cell that its value changed after every click, so a value changed
            ' by clicking reaches the cell at once.
            EditorCell.EditorValueChanged(Me)
        End Sub

        Public Overrides ReadOnly Property EditorFormattedValue As String
            Get
                If Double.IsNaN(Value) Then
                    Return ""
                Else
                    Return MyBase.EditorFormattedValue
                End If
            End Get
        End Property

        Protected Overrides Sub OnValueChanged(e As EventArgs)
            MyBase.OnValueChanged(e)

        End Sub
    End Class

    ''' <summary>
    ''' A bound grid row. BaseValue is always kept in base units, and Value converts to and from the
    ''' display units on each read and write.
    ''' </summary>
    Private Class ParameterRow
        Implements INotifyPropertyChanged

        Implements UUBase.Common.Math.Units.IUnitDisplay

        ''' <summary>
        ''' Nothing means a plain number: Title has no unit suffix, and Value equals BaseValue.
        ''' </summary>
        Private m_Converter As UUBase.Common.Math.Units.UnitConverter
        ''' <summary>
        ''' True shows the converter's base unit, False its target unit.
        ''' </summary>
        Private m_DisplayUnits As Boolean
        Private m_Increment As Double

        ''' <summary>A row of the grid: its parameter, its value and best-fit value (base units), the step of its spin and its converter (Nothing for a plain number).</summary>
        Public Sub New(parameterName As String, baseValue As Double, bestFitValue As Double, displayBaseUnits As Boolean, increment As Double, converter As UUBase.Common.Math.Units.UnitConverter)
            m_ParameterName = parameterName
            m_BaseValue = baseValue
            m_BestFitValue = bestFitValue
            m_DisplayUnits = displayBaseUnits
            m_Increment = increment
            m_Converter = converter
        End Sub

        ''' <summary>
        ''' Sets both numbers to NaN without raising events. The grid only shows this after it is
        ''' rebound.
        ''' </summary>
        Public Sub ResetValues()
            m_BaseValue = Double.NaN
            m_BestFitValue = Double.NaN
        End Sub

        Public Sub ResetBaseValue()
            m_BaseValue = Double.NaN
        End Sub

        Public Sub ResetBestFitValue()
            m_BestFitValue = Double.NaN
        End Sub

        Public Property Increment As Double
            Get
                Return m_Increment
            End Get
            Set(ByVal increm As Double)
                m_Increment = increm
            End Set
        End Property

        Private m_IsReadOnly As Boolean

        Public Property IsReadOnly As Boolean
            Get
                Return m_IsReadOnly
            End Get
            Set(ByVal bReadOnly As Boolean)
                m_IsReadOnly = bReadOnly
            End Set
        End Property

        Private m_BaseValue As Double

        Public Const PI_BASE_VALUE As String = "BaseValue"

        Public Property BaseValue As Double
            Get
                Return m_BaseValue
            End Get
            Set(ByVal newVal As Double)
                ' Object.Equals on boxed doubles uses Double.Equals, which treats NaN as equal to
                ' NaN. Setting NaN on a NaN row raises nothing. Going from NaN to 0.5, or from 0
                ' to NaN, raises TextChanged and then the Value notification.
                If Not Object.Equals(newVal, m_BaseValue) Then
                    m_BaseValue = newVal
                    ' TextChanged comes first, so VODParameters is updated before the grid
                    ' refreshes the cell.
                    RaiseEvent TextChanged(Me, New EventArgs)
                    OnPropertyChanged("Value")
                End If
            End Set
        End Property

        Private m_BestFitValue As Double

        Public Const PI_BEST_FIT_VALUE As String = "BestFitValue"

        Public Property BestFitValue As Double
            Get
                Return m_BestFitValue
            End Get
            Set(ByVal newVal As Double)
                ' Follows the same NaN rule as BaseValue. It raises no TextChanged, so best-fit
                ' values are never written back.
                If Not Object.Equals(newVal, m_BestFitValue) Then
                    m_BestFitValue = newVal
                    OnPropertyChanged("BestFitValue")
                End If
            End Set
        End Property

        Private m_ParameterName As String

        Public Const PI_PARAMETER_NAME As String = "ParameterName"

        Public Property ParameterName As String
            Get
                Return m_ParameterName
            End Get
            Set(ByVal newVal As String)
                If Not String.Equals(newVal, m_ParameterName) Then
                    m_ParameterName = newVal
                    ' Notifies "Title", because that is the property the grid's first column binds
                    ' to.
                    OnPropertyChanged("Title")
                End If
            End Set
        End Property

        Public Const PI_TITLE As String = "Title"

        Public ReadOnly Property Title As String
            Get
                If m_Converter Is Nothing Then
                    Return ParameterName
                Else
                    ' For example, a row with a converter and DisplayBaseUnits False gets a title
                    ' like "Name (TargetUnit)".
                    Dim sUnits As String = If(m_DisplayUnits, m_Converter.BaseUnit, m_Converter.TargetUnit)
                    Return String.Format("{0} ({1})", ParameterName, sUnits)
                End If
            End Get
        End Property

        Public Const PI_VALUE As String = "Value"

        Public Property Value As Double Implements UUBase.Common.Math.Units.IUnitDisplay.Value
            Get
                ' Reading converts from base units only when there is a converter and target units
                ' are shown. Writing does the reverse, so BaseValue always stays in base units.
                If m_Converter Is Nothing OrElse m_DisplayUnits Then
                    Return BaseValue
                Else
                    Return m_Converter.ConvertFromBase(BaseValue)
                End If
            End Get
            Set(ByVal newval As Double)
                If m_Converter Is Nothing OrElse m_DisplayUnits Then
                    BaseValue = newval
                Else
                    BaseValue = m_Converter.ConvertToBase(newval)
                End If
                ' Raised even when BaseValue did not change, so the cell is refreshed after every
                ' write.
                OnPropertyChanged("Value")
            End Set
        End Property

        Public Const PI_UNITS As String = "Units"

        Public Property Units As UUBase.Common.Math.Units.UnitConverter Implements UUBase.Common.Math.Units.IUnitDisplay.Units
            Get
                Return m_Converter
            End Get
            Set(ByVal newVal As UUBase.Common.Math.Units.UnitConverter)
                ' Compares by reference, so a different converter object with the same units still
                ' counts as a change.
                If m_Converter IsNot newVal Then
                    m_Converter = newVal
                    OnPropertyChanged("Units")
                End If
            End Set
        End Property

        Public Const PI_DISPLAY_BASE_UNITS As String = "DisplayBaseUnits"

        Public Property DisplayBaseUnits As Boolean Implements UUBase.Common.Math.Units.IUnitDisplay.DisplayBaseUnits
            Get
                Return m_DisplayUnits
            End Get
            Set(ByVal newVal As Boolean)
                If m_DisplayUnits <> newVal Then
                    m_DisplayUnits = newVal
                    OnPropertyChanged("DisplayBaseUnits")
                End If
            End Set
        End Property

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Public Sub OnPropertyChanged(ByVal str As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
        End Sub

        Public Sub UpdateUnits(ByVal bBase As Boolean) Implements UUBase.Common.Math.Units.IUnitDisplay.UpdateUnits
        End Sub

        ''' <summary>
        ''' Raised only by the BaseValue setter, and only when the stored number really changes.
        ''' </summary>
        Public Event TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Class


End Class
