' Sets up and runs a dialog for adding charges and blasts to holes and slots picked in a scenario
' tree. The constructor stores the shared settings and viewport before PopulateData, which reads
' the explosive, detonator and primer providers from those settings to fill the three combo boxes.
' Both button handlers read the same inputs through getters that return nullable values and stop
' at the first one without a value. One handler passes the inputs to BlastFromHolesAndSlots. The
' other builds a blast with CreateNewBlast, lists it and logs its volume and powder factor.
Imports DevComponents
Imports calmeZo.IO.calmeZoIO
Imports calmeZo.Utilities.SoftwareVersion
Imports calmeZo.Utilities.IsoSurface
Imports System.Windows.Forms.DataVisualization.Charting
Imports CalteNor
Imports CalteNor.Common.BindingComponents
Imports UUBase.Data.Persistence
Imports UUBase.Data.Core
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Math
Imports UUBase.Common.UI.Components
Imports UUBase.Common.IO.File
Imports UUBase.Common.IO
Imports calmeZo.Utilities


Partial Public Class slot_blast
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the scenario of the node that UpdateTree returns, and this is also the scenario that
    ''' new blasts are added to.
    ''' </summary>
    Private selectedScenario As Scenario

    ''' <summary>
    ''' The slot-blast tool on the active project: its explosives, primers and detonators listed,
    ''' blasts drawn in the view port given.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, viewport As UU_CAD.CADViewportControl)
        InitializeComponent()
        ' _global must be assigned before PopulateData runs, because PopulateData reads all three
        ' providers through the field rather than through the parameter.
        _global = globalSettings
        _viewport = viewport
        PopulateData(globalSettings.ActiveProject)
    End Sub

    Private Sub PopulateData(activeProject As Project)
        ' The title needs an active scenario with an active ring set, otherwise the ID lookup
        ' throws a NullReferenceException.
        Text = String.Format(My.Resources.Dialog_Slot_Blast, activeProject.ActiveScenario.ActiveRingSet.ID)

        ' Both distance boxes get a meter/feet converter, a 0.01 decimal rounding option and
        ' base-unit display, so they are set up the same way.
        isoDistanceUnitNumericDisplayTextbox.Units = New LengthConverter(Length.Unit.Meter, Length.Unit.Feet)
        isoDistanceUnitNumericDisplayTextbox.RoundingProvider = New Rounding(Rounding.RoundingOptions.WithDecimals, 0.01)
        isoDistanceUnitNumericDisplayTextbox.DisplayBaseUnits = True
        resolutionUnitNumericDisplayTextbox.Units = New LengthConverter(Length.Unit.Meter, Length.Unit.Feet)

        Dim ringTreeNode As DevComponents.AdvTree.Node
        resolutionUnitNumericDisplayTextbox.RoundingProvider = New Rounding(Rounding.RoundingOptions.WithDecimals, 0.01)
        resolutionUnitNumericDisplayTextbox.DisplayBaseUnits = True

        ScenariosTree.IsMetric = activeProject.Metric
        ScenariosTree.CollapseNonActiveScenariosAndStopes = True
        ScenariosTree.AllowSelectionOfAllRings = True
        ScenariosTree.AllowLockedRingSelection = True
        ScenariosTree.ShowSlot = True
        ' The tree is rebuilt around the active scenario. The DirectCast throws an
        ' InvalidCastException if the returned node is not a ScenarioNode.
        ringTreeNode = ScenariosTree.UpdateTree(activeProject.ActiveScenario, Nothing)
        selectedScenario = DirectCast(ringTreeNode, SelectableRingsStopesTree.ScenarioNode).Scenario
        ' New blasts go into this scenario (CreateBlast).
        blastScenario = selectedScenario

        ' Each combo box entry is the provider's item object itself, not its ID, and entries
        ' appear in the order ItemIDs yields them.
        For Each sharedExplosiveRecordId In _global.ExplosiveProvider.ItemIDs()
            Dim explosiveItem = _global.ExplosiveProvider.GetItem(sharedExplosiveRecordId)
            ExplosiveCombobox.Items.Add(explosiveItem)
        Next

        For Each sharedDetonatorRecordId In _global.DetonatorProvider.ItemIDs()
            Dim detonatorItem = _global.DetonatorProvider.GetItem(sharedDetonatorRecordId)
            DetonatorCombobox.Items.Add(detonatorItem)
        Next

        For Each sharedPrimerRecordId In _global.PrimerProvider.ItemIDs()
            Dim primerItem = _global.PrimerProvider.GetItem(sharedPrimerRecordId)
            PrimerComboBox.Items.Add(primerItem)
        Next
    End Sub

    ''' <summary>
    ''' Runs after the constructor has filled the tree and combo boxes, so the dialog's type
    ''' parameters are refreshed against populated controls.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UpdateAndGetTypeParametersFromDialog()
    End Sub


    ''' <summary>
    ''' Adds charges to the current hole and slot selection. It returns without action unless all
    ''' three items are selected and all four numeric inputs parse.
    ''' </summary>
    Private Sub SlotBlast(ByVal sender As Object, ByVal e As EventArgs) Handles AddChargesButton.Click
        If Not (IsExplosiveSelected() AndAlso IsPrimerSelected() AndAlso IsDetonatorSelected()) Then Return
        Dim selectedExplosive = GetExplosive()
        Dim selectedPrimer = GetPrimer()
        Dim selectedDetonator = GetDetonator()
        Dim chargeCollar = GetChargeCollarFromTextbox()
        If Not chargeCollar.HasValue Then Return
        Dim swellFactor = GetSwellFactorFromTextbox()
        If Not swellFactor.HasValue Then Return
        Dim plugDistance = GetPlugDistanceFromTextbox()
        If Not plugDistance.HasValue Then Return
        Dim resultion = GetForwardFlyerResolutionFromTextbox()
        If Not resultion.HasValue Then Return

        ' Selections are read at click time, so whatever is checked in the tree when the button is
        ' pressed is used.
        Dim selectedHoles = ScenariosTree.GetSelectedHoles()
        Dim selectedSlots = ScenariosTree.GetSelectedSlots()
        BlastFromHolesAndSlots(selectedExplosive,
                               selectedPrimer,
                               selectedDetonator,
                               selectedHoles,
                               selectedSlots,
                               swellFactor.Value,
                               chargeCollar.Value,
                               plugDistance.Value,
                               resultion.Value,
                               False)
    End Sub

    ''' <summary>
    ''' Builds a new blast from the same four inputs as SlotBlast plus powder factor, minimum charge
    ''' length, delay, gamma, productive flag, stemming and colour. The powder factor and colour are
    ''' passed on without a value check.
    ''' </summary>
    Private Sub AddSelectedBlast(ByVal sender As Object, ByVal e As EventArgs) Handles CreateBlastAndIsosurfaceButton.Click
        If Not (IsExplosiveSelected() AndAlso IsPrimerSelected() AndAlso IsDetonatorSelected()) Then Return
        Dim selectedExplosive = GetExplosive()
        Dim selectedPrimer = GetPrimer()
        Dim selectedDetonator = GetDetonator()
        Dim chargeCollar = GetChargeCollarFromTextbox()
        If Not chargeCollar.HasValue Then Return
        Dim swellFactor = GetSwellFactorFromTextbox()
        If Not swellFactor.HasValue Then Return
        Dim plugDistance = GetPlugDistanceFromTextbox()
        If Not plugDistance.HasValue Then Return
        Dim resultion = GetForwardFlyerResolutionFromTextbox()
        If Not resultion.HasValue Then Return
        Dim blastPowderFactor = GetPowderFactor()
        Dim minimumChargeLength = GetMinimumChargeLengthFromTextbox()
        If Not minimumChargeLength.HasValue Then Return
        Dim delay = GetTimeDelay()
        If Not delay.HasValue Then Return
        Dim gamma = GetGamma()
        If Not gamma.HasValue Then Return
        Dim productive = GetChargeProductive()
        If Not productive.HasValue Then Return
        Dim stemming = GetStemmingFromTextbox()
        If Not stemming.HasValue Then Return
        Dim color = GetBlastColor()
        Dim selectedHoles = ScenariosTree.GetSelectedHoles()
        Dim selectedSlots = ScenariosTree.GetSelectedSlots()
        Dim newBlast = CreateNewBlast(selectedExplosive,
                                      selectedPrimer,
                                      selectedDetonator,
                                      selectedHoles,
                                      selectedSlots,
                                      swellFactor.Value,
                                      chargeCollar.Value,
                                      plugDistance.Value,
                                      resultion.Value,
                                      blastPowderFactor,
                                      minimumChargeLength.Value,
                                      delay.Value,
                                      gamma.Value,
                                      productive.Value,
                                      stemming.Value,
                                      color)
        ' The list box holds the blast object itself.
        BlastListBox.Items.Add(newBlast)
        ' Abs keeps the logged volume non-negative whatever sign Volume has, for example -120 is
        ' logged as 120.
        Dim volumeBlast = Math.Abs(newBlast.BreakMesh.Volume)

        ' The third argument is volume times gamma. For example, a volume of 120 with gamma 2.7
        ' gives 324.
        LogWrite(String.Format(My.Resources.Dialog_Blast,
                                   newBlast.Id,
                                   volumeBlast,
                                   If(gamma Is Nothing, Nothing, volumeBlast * gamma)))

        ' The powder factor is read from the dialog again here, not taken from the earlier
        ' blastPowderFactor value.
        Dim powderFactor = GetPowderFactor()

        LogWrite(String.Format(My.Resources.Dialog_Blast_PF, powderFactor))
    End Sub

End Class
