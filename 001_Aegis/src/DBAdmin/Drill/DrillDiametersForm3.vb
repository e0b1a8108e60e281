' A dialog for editing the hole (bit) diameters available on the drill rig of the active ring set,
' each with a penetration rate. The constructor copies the rig's diameters into two base lists,
' and rows added in the dialog go into a separate list. Each time the show-all switch changes or a
' row is added or removed, the grid is rebuilt from the switch-selected base list plus the added
' rows. Diameters already on the rig cannot have their diameter cell edited or be removed, and any
' diameter edit within 0.1 of another is rejected. OK writes the base copy back to the rig and
' then appends the added rows.
Imports System.ComponentModel
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Aegis.Common
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports Stroma.Grid
Imports CalteNor.Common.BindingComponents
Imports UUBase.Common.Core
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units

Namespace DBAdmin.Drill
Public Class DrillDiametersForm3
    Implements IBaseOrTargetUnit
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Formatters that DisplayBaseUnits pushes its value to, one by one.
    ''' </summary>
    Dim allCellFormatters As List(Of IBaseOrTargetUnit)

    ''' <summary>
    ''' The rig taken from the active ring set at construction; the enable checks read its live
    ''' diameter list.
    ''' </summary>
    Dim selectedRig As DrillRig

    ''' <summary>
    ''' Copy of the rig's diameters made before any edit, so it still holds them after Save clears
    ''' the rig's list.
    ''' </summary>
    Dim AllAvailBits As List(Of DrillRigHoleDiameter)
    ''' <summary>
    ''' List used to store Rig Diameter Holes data for the Grid Control
    ''' </summary>
    Dim AvailBitDataGridMaster, AvailBitDataGrid, AllAvailBitDataGrid As List(Of DrillRigHoleDiameter)
    Dim _bitsCellFormatter As Dictionary(Of Double, Double)
    ''' <summary>
    ''' Backing field for DisplayBaseUnits; it starts False.
    ''' </summary>
    Dim _isDisplayingBaseUnits As Boolean

    ''' <summary>
    ''' Matches the property name passed to OnPropertyChanged by the DisplayBaseUnits setter.
    ''' </summary>
    Public Const PI_DISPLAYBASEUNITS As String = "DisplayBaseUnits"

    ''' <summary>The bit diameters of the active ring set's drill rig (the ring set named ringSetID); OK writes them back.</summary>
    Public Sub New(globalSettings As GlobalSettings, ringSetID As String)
        MyBase.New(globalSettings)
        InitializeComponent()
        Me.Text = $"{Me.Text} - {ringSetID}"
        selectedRig = globalSettings.ActiveProject.ActiveScenario.ActiveRingSet.Drill
        ' Both base lists are built from the same rig list, so at first the two switch positions
        ' differ only in grid title.
        AllAvailBits = New List(Of DrillRigHoleDiameter)(selectedRig.AvailableHoleDiameters)
        AvailBitDataGridMaster = New List(Of DrillRigHoleDiameter)(selectedRig.AvailableHoleDiameters)
        ' The columns must exist before the first refill binds rows to them.
        DrillDiametersGridSetup()
        PopulateAvailableBitsToGridControl()
        DeterminIfToolButtonsShouldBeEnabled()
        AddHandler HelpButtonClicked, AddressOf HandleHelpRequested
    End Sub

    Private Sub DrillDiametersGridSetup()
        Dim rightAlign As StringAlignment = StringAlignment.Center
        Dim leftAlign As StringAlignment = StringAlignment.Far
        Dim width As Integer

        width = 172

        With BitDiameterGridControl
            ' Binds the HoleDiameter property, rounded to the nearest tenth, through a
            ' meters-to-millimeters length converter.
            .AddUnitBindingColumn(My.Resources.UI_Strings.str_Bit_Diameter, "HoleDiameter", Rounding.GetRoundingToNearestTenth(),
                                  New LengthConverter(Length.Unit.Meters, Length.Unit.Millimeters),
                                  True, False, rightAlign, leftAlign, False, False)
            .AdjustColumnWidth("HoleDiameter", width)

            ' Binds PenetrationRate per minute through a per-length converter given inches and
            ' feet.
            .AddUnitBindingColumn(My.Resources.UI_Strings.str_Penetration_Rate, "PenetrationRate", Rounding.GetRoundingToNearestTenth(),
                                  New FixedUnitPerLengthConverter(My.Resources.UI_Strings.str_minute,
                                                                  Length.Unit.Inches, Length.Unit.Feet),
                                  True, False, rightAlign, leftAlign, False, False)
            .AdjustColumnWidth("PenetrationRate", width)
        End With

    End Sub

    Private Sub DeterminIfToolButtonsShouldBeEnabled()
        ' Remove is enabled whenever anything is selected; the SelectionChanged handler then also
        ' disables it for rig diameters.
        RemoveSelectedDiameterToolbarButton.Enabled = If(BitDiameterGridControl.SelectedElements.Count > 0, True, False)

        ' OK needs at least one diameter, either already on the rig or added in this dialog.
        OkButton.Enabled = selectedRig.AvailableHoleDiameters.Count > 0 OrElse (Not AvailBitDataGrid Is Nothing AndAlso AvailBitDataGrid.Count > 0)
    End Sub

    Private Sub Save_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OkButton.Click
        DialogResult = DialogResult.OK

        ' The rig list is cleared only when the copy has items; the copy is separate, so clearing
        ' the rig does not empty it. A rig with 3 diameters plus 2 added rows ends with 5.
        If Not AllAvailBits Is Nothing AndAlso AllAvailBits.Count > 0 Then
            _global.ActiveProject.ActiveScenario.ActiveRingSet.Drill.AvailableHoleDiameters.Clear()

            _global.ActiveProject.ActiveScenario.ActiveRingSet.Drill.AvailableHoleDiameters.AddRange(AllAvailBits)
        End If

        ' Added rows are appended after the copy so they follow the original diameters.
        If Not AvailBitDataGrid Is Nothing AndAlso AvailBitDataGrid.Count > 0 Then
            _global.ActiveProject.ActiveScenario.ActiveRingSet.Drill.AvailableHoleDiameters.AddRange(AvailBitDataGrid)
        End If
        Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub AddNewDiameterToolbarButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddNewDiameterToolbarButton.Click
        If AvailBitDataGrid Is Nothing Then
            AvailBitDataGrid = New List(Of DrillRigHoleDiameter)
        End If
        ' The blank diameter is added to the added-rows list first so the refill below shows it.
        AvailBitDataGrid.Add(New DrillRigHoleDiameter())
        PopulateAvailableBitsToGridControl()
        DeterminIfToolButtonsShouldBeEnabled()
        BitDiameterGridControl.Rows.Add(New GridRow())
        ' Makes the last grid row active so the user can start typing into it.
        BitDiameterGridControl.SetActiveRow(CType(BitDiameterGridControl.Rows.Item(BitDiameterGridControl.Rows.Count - 1), GridRow))
    End Sub

    Private Sub RemoveSelectedDiameter(ByVal sender As Object, ByVal e As EventArgs) Handles RemoveSelectedDiameterToolbarButton.Click
        If BitDiameterGridControl.SelectedElements.Count <> 0 Then
            ' Only rows not on the rig's list are taken out of the added-rows list; rig diameters
            ' in the selection are left in place.
            For Each indx As DrillRigHoleDiameter In BitDiameterGridControl.SelectedElements
                If Not _global.ActiveProject.ActiveScenario.ActiveRingSet.Drill.AvailableHoleDiameters.Contains(indx) Then
                    AvailBitDataGrid.Remove(indx)
                End If
            Next
            PopulateAvailableBitsToGridControl()
            DeterminIfToolButtonsShouldBeEnabled()
        End If
    End Sub

    Private Sub HandleShowAllAvailBits(ByVal sender As Object, ByVal e As EventArgs) Handles sw_showAll.ValueChanged
        PopulateAvailableBitsToGridControl()
    End Sub

    Private Sub PopulateAvailableBitsToGridControl()
        ' A fresh list is built on every call, so each refill shows the base list plus added rows
        ' with no leftovers.
        AllAvailBitDataGrid = New List(Of DrillRigHoleDiameter)
        If sw_showAll.Value = True Then
            AllAvailBitDataGrid.AddRange(AllAvailBits)
            BitDiameterGridControl.GridTitle = My.Resources.UI_Strings.str_All_Available_Bit_Diameters
        Else
            AllAvailBitDataGrid.AddRange(AvailBitDataGridMaster)
            BitDiameterGridControl.GridTitle = My.Resources.UI_Strings.str_Bit_Diameters_Added
        End If
        If Not AvailBitDataGrid Is Nothing AndAlso AvailBitDataGrid.Count > 0 Then
            AllAvailBitDataGrid.AddRange(AvailBitDataGrid)
        End If

        ' Replaces the grid's contents with the combined list.
        Common.EnumerableEx.Grid_Refill(BitDiameterGridControl, AllAvailBitDataGrid)
    End Sub

    Private Sub ButtonItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrintButton.Click
        HandlePrint()
    End Sub

    Private Sub MenuItemCopyToClipBoard_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonCopyClipboard.Click
        CopyToClipboard()
    End Sub

    Private Sub ButtonSendToPrinter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonSendToPrinter.Click
        HandlePrint()
    End Sub

    Private Sub HandlePrint()
        ' The printable document carries the project creator taken from the project header.
        Dim document = PrintHelper.CreatePrintableFormDocument(Me, _global.ActiveProject.Header.CreatedBy)

        PrintHelper.DisplayPrintPreview(document)
    End Sub

    Private Sub CopyToClipboard()
        Dim screenImage = ScreenCapture.Capture(Me)
        ' Passing True keeps the captured image on the clipboard after the application exits.
        Clipboard.SetDataObject(screenImage, True)
    End Sub

    Private Sub HandleHelpRequested(ByVal sender As Object, ByVal e As CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_ACTIVE_DRILL_INFORMATION_WINDOW)
    End Sub

    Private Sub AvailBitDataGrid_BeforeEdit(ByVal sender As Object,
                                            ByVal e As BeforeEditEventArgs)
        Const str_HoleDiameter As String = "HoleDiameter"
        ' Only the diameter column is guarded (case-insensitive match); penetration rate stays
        ' editable on every row.
        If String.Compare(e.DataItem, str_HoleDiameter, True) = 0 Then
            Dim l_AvailableBit As DrillRigHoleDiameter
            l_AvailableBit = CType(e.Item, DrillRigHoleDiameter)
            ' Editing is cancelled for any diameter already on the rig, so only added rows can
            ' change their diameter.
            e.Cancel = (_global.ActiveProject.ActiveScenario.ActiveRingSet.Drill.AvailableHoleDiameters.Contains(l_AvailableBit))
        End If
    End Sub

    Private Sub AvailBitDataGrid_AfterEdit(ByVal sender As Object, ByVal e As AfterEditEventArgs)
        Const str_HoleDiameter As String = "HoleDiameter"
        'Prevent duplicate values from being added to list


        Dim newBitDiameter As Double
        Dim l_bitEdited As DrillRigHoleDiameter
        If String.Compare(e.DataItem, str_HoleDiameter, True) = 0 Then
            ' Checked against the rig's saved diameters plus the added rows, both held in
            ' bitsToCheck.
            newBitDiameter = DirectCast(e.Value, Double)
            l_bitEdited = DirectCast(e.Item, DrillRigHoleDiameter)
            Dim bitsToCheck As New List(Of DrillRigHoleDiameter)(_global.ActiveProject.ActiveScenario.ActiveRingSet.Drill.AvailableHoleDiameters)
            If Not AvailBitDataGrid Is Nothing Then bitsToCheck.AddRange(AvailBitDataGrid)
            For Each currentBit As DrillRigHoleDiameter In bitsToCheck
                ' The edited row is matched by GUID and skipped so it is not compared with itself.
                If currentBit.GUID = l_bitEdited.GUID Then Continue For

                ' Strict tolerance: 76.0 against a new 76.05 differs by 0.05 and is rejected,
                ' while 76.0 against 76.1 differs by exactly 0.1 and is accepted.
                If Math.Abs(currentBit.HoleDiameter - newBitDiameter) < 0.1 Then
                    MessageBox.Show(Me, My.Resources.UI_Strings.str_Duplicate_bit_diameters_are_not,
                                    My.Resources.UI_Strings.str_Aegis_Duplicate_Bit_Diameters)
                    ' Cancelling the edit leaves the old value in place, and the first clash ends
                    ' the check.
                    e.Cancel = True
                    Return
                End If
            Next
        End If
    End Sub

    Private Sub BitDiameterGridControl_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim selectedItems As List(Of Object)
        selectedItems = BitDiameterGridControl.SelectedElements

        ' Enabled when anything is selected, then turned off as soon as any selected item is on
        ' the rig's saved list.
        RemoveSelectedDiameterToolbarButton.Enabled = selectedItems.Count > 0
        For Each selectedItem As DrillRigHoleDiameter In selectedItems
            If _global.ActiveProject.ActiveScenario.ActiveRingSet.Drill.AvailableHoleDiameters.Contains(selectedItem) Then
                RemoveSelectedDiameterToolbarButton.Enabled = False
                Exit Sub
            End If
        Next
    End Sub

    Public Property DisplayBaseUnits As Boolean Implements IBaseOrTargetUnit.DisplayBaseUnits
        Get
            Return _isDisplayingBaseUnits
        End Get
        Set
            ' Returning on an unchanged value skips the formatter loop and the change event.
            If _isDisplayingBaseUnits = Value Then Return

            _isDisplayingBaseUnits = Value

            ' Each formatter gets the new value before listeners hear of the change.
            For Each unit As IBaseOrTargetUnit In allCellFormatters
                unit.DisplayBaseUnits = _isDisplayingBaseUnits
            Next

            OnPropertyChanged("DisplayBaseUnits")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

End Class
End Namespace
