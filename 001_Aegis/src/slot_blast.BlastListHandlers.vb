' Handles the form's blast workflow: building blasts from the holes and slots selected in
' ScenariosTree, deleting them, searching for a charge collar depth, clearing charges and keeping
' BlastListBox and LogTextbox up to date. Every handler reads its inputs through the
' Get...FromTextbox helpers, which show a message box and return Nothing when a field will not
' parse, and the handler stops at the first Nothing so later fields are not read. Blasts belong to
' the active scenario of _global.ActiveProject, and GetRemainingRockVolume recomputes from that
' scenario's blasts each time. Every result and trace line reaches the user through LogWrite.
Imports calmeZo
Imports Lansaren.Data.Extensions
Imports UUBase
Imports UUBase.Common.Core
Imports CALMEZO_DATA_EXTENSION
Imports CALMEZO_CAD_EXTENSION
Imports calmeZo.Aegis.UI
Imports calmeZo.Aegis.Base

Partial Public Class slot_blast
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The four numeric inputs are read in a fixed order (swell, intact factor, iso distance,
    ''' resolution), and a bad value ends the click before any blast is created, so a failed click
    ''' leaves the list and the holes untouched.
    ''' </summary>
    Private Sub LoadBlastButton_Click(sender As Object, e As EventArgs) Handles BlastFromChargesButton.Click
        'blasting
        Dim swellFactor As Double?
        Dim intactVolumeAdjustmentFactor As Double?
        Dim isoDistance As Double?
        Dim resolution As Double?
        Dim blastColor As Drawing.Color
        Dim remainingRockVolume As Double

        swellFactor = GetSwellFactorFromTextbox()
        If Not swellFactor.HasValue Then
            Exit Sub
        End If

        intactVolumeAdjustmentFactor = GetIntactVolumeAdjustmentFactorFromTextbox()
        If Not intactVolumeAdjustmentFactor.HasValue Then
            Exit Sub
        End If

        isoDistance = GetForwardFlyerIsoDistanceFromTextbox()
        If Not isoDistance.HasValue Then
            Exit Sub
        End If

        resolution = GetForwardFlyerResolutionFromTextbox()
        If Not resolution.HasValue Then
            Exit Sub
        End If

        'color
        blastColor = GetBlastColor()

        ' The holes and slots are read from the tree when the button is clicked, so the blast uses
        ' whatever is selected at that moment.
        Dim holes = ScenariosTree.GetSelectedHoles
        Dim slots = ScenariosTree.GetSelectedSlots

        Dim newBlast = CreateBlastFromCharges(holes, slots, swellFactor.Value, isoDistance.Value, resolution.Value, intactVolumeAdjustmentFactor.Value, blastColor)
        BlastListBox.Items.Add(newBlast)

        ' Math.Abs makes the logged break volume positive even when the mesh reports a negative
        ' signed volume; for example, -50 with a factor of 0.8 logs a break volume of 50 and an
        ' intact volume of 40.
        Dim BreakVolume = Math.Abs(newBlast.BreakMesh.Volume)
        LogWrite(String.Format("Blast ID: {0}, breakVolume {1}, intact volume {2}", newBlast.Id, BreakVolume, BreakVolume * intactVolumeAdjustmentFactor))
        ' GetRemainingRockVolume reads the search volume and factor textboxes again, so a bad
        ' search volume shows its message here even though the blast has already been added.
        remainingRockVolume = GetRemainingRockVolume()

        LogWrite(String.Format("Remaining Rock Volume: {0}", remainingRockVolume))
    End Sub

    Private Sub DeleteBlastsButton_Click(sender As Object, e As EventArgs) Handles DeleteBlastsButton.Click
        Dim intactVolumeAdjustmentFactor As Double?
        Dim remainingRockVolume As Double

        ' A bad factor cancels the delete before anything is removed; the parsed value is only
        ' checked and is not otherwise used in this method.
        intactVolumeAdjustmentFactor = GetIntactVolumeAdjustmentFactorFromTextbox()
        If Not intactVolumeAdjustmentFactor.HasValue Then
            Exit Sub
        End If

        ' The loop walks backwards because removing an item from BlastListBox.Items also drops it
        ' from SelectedItems. With three blasts selected, i takes the values 2, 1 and 0, so
        ' removals never shift an index that is still to be visited.
        For i = BlastListBox.SelectedItems.Count - 1 To 0 Step -1
            Dim selectedBlast As Blast = BlastListBox.SelectedItems(i)

            ' Each charge is first taken out of its hole's Charges list, so no hole keeps a charge
            ' of a deleted blast; a charge with no hole is skipped.
            For Each c In selectedBlast.Charges
                If Not c.Hole Is Nothing Then
                    c.Hole.Charges.Remove(c)
                End If
            Next
            ' The blast's own charge list is cleared only after the loop, so the collection being
            ' enumerated is not changed mid-iteration.
            selectedBlast.Charges.Clear()
            selectedBlast.Scenario.DeleteBlast(selectedBlast)

            BlastListBox.Items.Remove(selectedBlast)
        Next

        remainingRockVolume = GetRemainingRockVolume()
        LogWrite(String.Format("Remaining Rock Volume: {0}", remainingRockVolume))
    End Sub


    Private Sub SearchVolumeButton_Click(sender As Object, e As EventArgs) Handles SearchVolumeButton.Click
        Dim isoDistance As Double?
        Dim swellFactor As Double?
        Dim volumeTolerance As Double?
        Dim intactVolumeAdjustmentFactor As Double?
        Dim chargeCollar As Double?
        Dim plugDistance As Double?
        Dim minChargeLength As Double?
        Dim stemming As Double?
        Dim remainingRockVolume As Double
        Dim selectedExplosive As Explosive
        Dim selectedPrimer As Primer
        Dim selectedDetonator As Detonator
        Dim resolution As Double?
        Dim blastColor As Drawing.Color

        ' The explosive, primer and detonator comboboxes are checked first, so the Get methods
        ' below never see an empty selection.
        If Not IsBlastDrillingInfoSelected() Then
            Exit Sub
        End If

        selectedExplosive = GetExplosive()
        selectedPrimer = GetPrimer()
        selectedDetonator = GetDetonator()

        chargeCollar = GetChargeCollarFromTextbox()
        If Not chargeCollar.HasValue Then
            Exit Sub
        End If

        plugDistance = GetPlugDistanceFromTextbox()
        If Not plugDistance.HasValue Then
            Exit Sub
        End If

        minChargeLength = GetMinimumChargeLengthFromTextbox()
        If Not minChargeLength.HasValue Then
            Exit Sub
        End If

        stemming = GetStemmingFromTextbox()
        If Not stemming.HasValue Then
            Exit Sub
        End If

        ' The remaining rock volume is taken once, before the swell, tolerance, factor, iso and
        ' resolution fields are validated, and that single value is passed to
        ' FindChargeCollarDepth.
        remainingRockVolume = GetRemainingRockVolume()

        swellFactor = GetSwellFactorFromTextbox()
        If Not swellFactor.HasValue Then
            Exit Sub
        End If

        volumeTolerance = GetVolumeToleranceFromTextbox()
        If Not volumeTolerance.HasValue Then
            Exit Sub
        End If

        intactVolumeAdjustmentFactor = GetIntactVolumeAdjustmentFactorFromTextbox()
        If Not intactVolumeAdjustmentFactor.HasValue Then
            Exit Sub
        End If

        isoDistance = GetForwardFlyerIsoDistanceFromTextbox()
        If Not isoDistance.HasValue Then
            Exit Sub
        End If

        resolution = GetForwardFlyerResolutionFromTextbox()
        If Not resolution.HasValue Then
            Exit Sub
        End If

        'color
        blastColor = GetBlastColor()

        Dim holes = ScenariosTree.GetSelectedHoles
        Dim slots = ScenariosTree.GetSelectedSlots

        ' A separator line and a blank line bracket the parameter trace, so that each search
        ' starts a new section in the log.
        LogWrite("----------------------")
        LogWrite(String.Format("Remaining percent of rock to mark: {0}%", chargeCollar))
        LogWrite(String.Format("Resolution: {0}", remainingRockVolume))
        LogWrite(String.Format("Iso Distance: {0}", isoDistance))
        LogWrite(String.Format("Swell factor: {0}", resolution))
        LogWrite(String.Format("Search Volume Tolerance: {0}", intactVolumeAdjustmentFactor))

        LogWrite("")

        ' Every nullable argument is unwrapped with .Value, which is only reached once each
        ' HasValue check above has passed.
        FindChargeCollarDepth(selectedExplosive, selectedPrimer, selectedDetonator, holes, slots, plugDistance.Value, chargeCollar.Value, minChargeLength.Value, stemming.Value,
                     remainingRockVolume, swellFactor.Value, volumeTolerance.Value, intactVolumeAdjustmentFactor.Value, isoDistance.Value, resolution.Value, blastColor)

        ' After the search returns, ClearCharges runs on the same holes and slots with False, the
        ' same call RemoveChargesButton_Click makes.
        ClearCharges(holes, slots, False)
    End Sub

    ''' <summary>
    ''' Clears the charges of the current tree selection with no input validation and no volume log.
    ''' </summary>
    Private Sub RemoveChargesButton_Click(sender As Object, e As EventArgs) Handles RemoveChargesButton.Click
        Dim selectedHoles As List(Of Hole)
        Dim selectedslots As List(Of Slot)
        selectedHoles = ScenariosTree.GetSelectedHoles
        selectedslots = ScenariosTree.GetSelectedSlots
        ClearCharges(selectedHoles, selectedslots, False)
    End Sub

    Private Sub ExplosiveCombobox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ExplosiveCombobox.SelectedIndexChanged
        Dim cbx = CType(sender, ComboBox)
        Dim selectedExplosive = CType(cbx.SelectedItem, Explosive)
    End Sub

    Private Sub PrimerComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles PrimerComboBox.SelectedIndexChanged
        Dim cbx = CType(sender, ComboBox)
        Dim selectedPrimer = CType(cbx.SelectedItem, Primer)
    End Sub

    Private Sub DetonatorCombobox_SelectedIndexChanged(sender As Object, e As EventArgs)
        Dim cbx = CType(sender, ComboBox)
        Dim selectedDetonator = CType(cbx.SelectedItem, Detonator)
    End Sub

    ''' <summary>
    ''' Rebuilds the list from the active scenario before logging, so the logged remaining volume
    ''' and the listed blasts come from the same scenario state.
    ''' </summary>
    Private Sub RefreshBlastsButton_Click(sender As Object, e As EventArgs) Handles RefreshBlastsButton.Click
        Dim remainingRockVolume As Double

        AddAllBlastsToBlastListBox()

        remainingRockVolume = GetRemainingRockVolume()
        LogWrite(String.Format("Remaining Rock Volume: {0}", remainingRockVolume))
    End Sub

    ''' <summary>
    ''' Empties BlastListBox and refills it from the active scenario's blasts, logging each blast's
    ''' intact volume as it is added.
    ''' </summary>
    Private Sub AddAllBlastsToBlastListBox()
        Dim isoPercentage As Double?
        BlastListBox.Items.Clear()
        isoPercentage = GetIntactVolumeAdjustmentFactorFromTextbox()

        ' An unparseable factor shows its message but is then treated as 1.0, so the listing still
        ' completes; a break volume of -120 with factor 0.5 logs 60.
        If Not isoPercentage.HasValue Then
            isoPercentage = 1.0
        End If
        For Each scenarioBlast As Blast In _global.ActiveProject.ActiveScenario.Blasts
            BlastListBox.Items.Add(scenarioBlast)
            Dim bv As Double
            ' Blasts without a break mesh are still listed and only logged as having no mesh.
            If scenarioBlast.BreakMesh IsNot Nothing Then
                bv = Math.Abs(scenarioBlast.BreakMesh.Volume) * isoPercentage.Value
                LogWrite(String.Format("Blast: {0}, intact volume {1}", scenarioBlast.Id, bv))
            Else
                LogWrite(String.Format("Blast: {0}, no break mesh", scenarioBlast.Id))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Both inputs fall back rather than abort (search volume 0, factor 1.0), so this always
    ''' returns a number, though either getter may still show its error message first.
    ''' </summary>
    Private Function GetRemainingRockVolume() As Double
        Dim isoDistance As Double?
        Dim isoPercentage As Double?
        ' isoDistance here holds the parsed search volume, which is the starting total below.
        isoDistance = GetSearchVolumeFromTextbox()
        If Not isoDistance.HasValue Then
            isoDistance = 0.0
        End If
        isoPercentage = GetIntactVolumeAdjustmentFactorFromTextbox()

        If Not isoPercentage.HasValue Then
            isoPercentage = 1.0
        End If

        ' The total starts from the search volume (0 if it can't be parsed). It then subtracts each
        ' meshed blast's absolute break volume times the factor. Example: search volume 1000,
        ' factor 0.8 and break volumes -50 and 30 give 1000 - 40 - 24 = 936.
        Dim remaingRockVolume As Double
        remaingRockVolume = isoDistance.Value
        For Each scenarioBlast As Blast In _global.ActiveProject.ActiveScenario.Blasts
            ' Blasts without a break mesh take nothing from the total and are skipped silently.
            If scenarioBlast.BreakMesh Is Nothing Then
                'err no mesh
            Else
                remaingRockVolume = remaingRockVolume - Math.Abs(scenarioBlast.BreakMesh.Volume) * isoPercentage.Value
            End If
        Next

        Return remaingRockVolume

    End Function

    ''' <summary>
    ''' A SelectedIndex of -1 is what a ComboBox reports when nothing is selected.
    ''' </summary>
    Private Function IsComboboxSelected(cbx As ComboBox) As Boolean
        Return cbx.SelectedIndex <> -1
    End Function

    ''' <summary>
    ''' The message is shown only when nothing is selected, so callers can simply return False
    ''' without showing their own message.
    ''' </summary>
    Private Function IsComboboxSelected(cbx As ComboBox, msg As String) As Boolean
        If IsComboboxSelected(cbx) Then
            Return True
        Else
            MessageBox.Show(msg)
            Return False
        End If
    End Function

    Private Function IsExplosiveSelected() As Boolean
        Dim success As Boolean = False
        If IsComboboxSelected(ExplosiveCombobox, "Explosive needs to be selected") Then
            success = True
        End If
        Return success
    End Function

    Private Function IsPrimerSelected() As Boolean
        Dim success As Boolean = False
        If IsComboboxSelected(PrimerComboBox, "Primer needs to be selected") Then
            success = True
        End If
        Return success
    End Function

    Private Function IsDetonatorSelected() As Boolean
        Dim success As Boolean = False
        If IsComboboxSelected(DetonatorCombobox, "Detonator needs to be selected") Then
            success = True
        End If
        Return success
    End Function

    ''' <summary>
    ''' The ElseIf chain stops at the first empty combobox, so at most one message is shown per
    ''' call, in the order explosive, primer, detonator.
    ''' </summary>
    Private Function IsBlastDrillingInfoSelected() As Boolean
        Dim success As Boolean = False
        If IsExplosiveSelected() = False Then

        ElseIf IsPrimerSelected() = False Then

        ElseIf IsDetonatorSelected() = False Then

        Else
            success = True
        End If
        Return success
    End Function


    ''' <summary>
    ''' SelectedItem is converted implicitly, giving Nothing when nothing is selected; callers check
    ''' IsBlastDrillingInfoSelected before calling this.
    ''' </summary>
    Private Function GetExplosive() As Explosive
        Dim selectedExplosive As Explosive = ExplosiveCombobox.SelectedItem
        Return selectedExplosive
    End Function

    Private Function GetPrimer() As Primer
        Dim selectedPrimer As Primer = PrimerComboBox.SelectedItem
        Return selectedPrimer
    End Function

    Private Function GetDetonator() As Detonator
        Dim selectedDetonator As Detonator = DetonatorCombobox.SelectedItem
        Return selectedDetonator
    End Function

    ''' <summary>
    ''' Double.TryParse uses the current culture, so the decimal separator depends on the machine's
    ''' settings; empty or non-numeric text gives Nothing rather than 0.
    ''' </summary>
    Private Function ParseToNullableDouble(a As TextBox) As Double?
        Dim v As Double = 0.0
        If Not Double.TryParse(a.Text, v) Then
            Return Nothing
        Else
            Return v
        End If
    End Function


    ''' <summary>
    ''' Like each of the seven parsing getters below, it shows its own error message before
    ''' returning Nothing, so callers only check HasValue and exit.
    ''' </summary>
    Private Function GetChargeCollarFromTextbox() As Double?
        Dim v As Double? = ParseToNullableDouble(ChargeCollarTextBox)
        If v.HasValue Then
            Return v
        Else
            MessageBox.Show("Error: valid charge collar is not defined.")
            Return Nothing
        End If
    End Function

    Private Function GetPlugDistanceFromTextbox() As Double?
        Dim v As Double? = ParseToNullableDouble(PlugDistanceTextBox)
        If v.HasValue Then
            Return v
        Else
            MessageBox.Show("Error: valid plug distance is not defined.")
            Return Nothing
        End If
    End Function

    Private Function GetMinimumChargeLengthFromTextbox() As Double?
        Dim v As Double? = ParseToNullableDouble(MinimumChargeLengthTextBox)
        If v.HasValue Then
            Return v
        Else
            MessageBox.Show("Error: valid minimum charge length is not defined.")
            Return Nothing
        End If
    End Function

    Private Function GetStemmingFromTextbox() As Double?
        Dim v As Double? = ParseToNullableDouble(StemmingTextbox)
        If v.HasValue Then
            Return v
        Else
            MessageBox.Show("Error: valid stemming is not defined.")
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' This is also called from GetRemainingRockVolume, so a bad search volume can show its message
    ''' after creating, deleting or refreshing blasts, not only during a search.
    ''' </summary>
    Private Function GetSearchVolumeFromTextbox() As Double?
        Dim v As Double? = ParseToNullableDouble(SearchVolumeTextbox)
        If v.HasValue Then
            Return v
        Else
            MessageBox.Show("Error: valid search volume is not defined.")
            Return Nothing
        End If
    End Function

    Private Function GetSwellFactorFromTextbox() As Double?
        Dim v As Double? = ParseToNullableDouble(SwellFactorTextbox)
        If v.HasValue Then
            Return v
        Else
            MessageBox.Show("Error: valid swell factor is not defined.")
            Return Nothing
        End If
    End Function

    Private Function GetVolumeToleranceFromTextbox() As Double?
        Dim v As Double? = ParseToNullableDouble(VolumeToleranceTextbox)
        If v.HasValue Then
            Return v
        Else
            MessageBox.Show("Error: valid volume tolerance is not defined.")
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Several handlers read this textbox more than once per click, once to validate and again
    ''' through GetRemainingRockVolume, so it is parsed again each time.
    ''' </summary>
    Private Function GetIntactVolumeAdjustmentFactorFromTextbox() As Double?
        Dim v As Double? = ParseToNullableDouble(IntactVolumeAdjustmentFactorTextbox)
        If v.HasValue Then
            Return v
        Else
            MessageBox.Show("Error: valid intact Volume Adjustment Factor is not defined.")
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Unlike the parsing getters, this shows no message and returns the display control's Value as
    ''' it stands, so a missing value ends the calling handler silently.
    ''' </summary>
    Private Function GetForwardFlyerIsoDistanceFromTextbox() As Double?
        Return isoDistanceUnitNumericDisplayTextbox.Value
    End Function

    Private Function GetForwardFlyerResolutionFromTextbox() As Double?
        Return resolutionUnitNumericDisplayTextbox.Value
    End Function

    Private Function GetBlastColor() As Drawing.Color
        Return ColorCombobox1.SelectedColor
    End Function

    ''' <summary>
    ''' The sender is the selected tree node, not the tree. Its type decides which model selection
    ''' is synced: a ring node sets the ring set's selected ring, a hole node also sets the ring's
    ''' selected hole, and a slot node sets SlotSelected. Hole and slot nodes cast their Parent to
    ''' RingNode, so they must sit directly under a ring node.
    ''' </summary>
    Private Sub ScenariosTree_AfterProjectNodeSelected(ByVal sender As Object, ByVal e As SelectableRingsStopesTree.AfterScenarioNodeEventArgs) Handles ScenariosTree.AfterProjectNodeSelected
        If TypeOf sender Is SelectableRingsStopesTree.RingNode Then
            With CType(sender, SelectableRingsStopesTree.RingNode)
                .Ring.RingSet.SelectedRing = .Ring
            End With
        ElseIf TypeOf sender Is SelectableRingObjectsTree.HoleNode Then
            With CType(sender, SelectableRingObjectsTree.HoleNode)
                Dim parentring = CType(.Parent, SelectableRingsStopesTree.RingNode)
                parentring.Ring.RingSet.SelectedRing = parentring.Ring
                parentring.Ring.SelectedHole = .Hole
            End With
        ElseIf TypeOf sender Is SelectableRingObjectsTree.SlotNode Then
            With CType(sender, SelectableRingObjectsTree.SlotNode)
                Dim parentring = CType(.Parent, SelectableRingsStopesTree.RingNode)
                parentring.Ring.RingSet.SelectedRing = parentring.Ring
                parentring.Ring.SlotSelected = True
            End With
        End If

    End Sub

    ''' <summary>
    ''' All log output in these handlers goes through here, appending one line at a time to
    ''' LogTextbox.
    ''' </summary>
    Private Sub LogWrite(a As String)
        LogTextbox.AppendText(a & Environment.NewLine)
    End Sub

End Class
