Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports calmeZo.UI.Controls.Dialogs

Partial Public Class slot_blast
    Inherits Form

    ''' <summary>
    ''' The tonnage (t) of each blast made by CreateNewBlast: its break volume times the gamma it was
    ''' made with.
    ''' </summary>
    Private ReadOnly blastTonnage As New Dictionary(Of Blast, Double)

#Region "Type parameters"

    ''' <summary>
    ''' The dialog's product types: each of the explosive, primer and detonator boxes that has no
    ''' choice yet takes the active project's product when it is listed. Returns True when all three
    ''' are chosen.
    ''' </summary>
    Private Function UpdateAndGetTypeParametersFromDialog() As Boolean
        Dim activeProject = _global.ActiveProject
        If Not IsComboboxSelected(ExplosiveCombobox) AndAlso activeProject.Explosive IsNot Nothing Then ExplosiveCombobox.SelectedItem = activeProject.Explosive
        If Not IsComboboxSelected(PrimerComboBox) AndAlso activeProject.Primer IsNot Nothing Then PrimerComboBox.SelectedItem = activeProject.Primer
        If Not IsComboboxSelected(DetonatorCombobox) AndAlso activeProject.Detonator IsNot Nothing Then DetonatorCombobox.SelectedItem = activeProject.Detonator
        Return IsComboboxSelected(ExplosiveCombobox) AndAlso IsComboboxSelected(PrimerComboBox) AndAlso IsComboboxSelected(DetonatorCombobox)
    End Function

#End Region

#Region "Values asked when a button runs"

    ''' <summary>
    ''' Asks the user for one number, in the form's own input box. Cancel, or text that is not a
    ''' number in the current culture, gives Nothing.
    ''' </summary>
    Private Function AskForNumber(prompt As String) As Double?
        Dim answer As String = DialogFactory.InputBox(prompt, Text, "", False)
        Dim v As Double
        If answer Is Nothing OrElse Not Double.TryParse(answer, v) Then Return Nothing
        Return v
    End Function

    ''' <summary>The excavation radius (m).</summary>
    Private Function GetExcavationRadius() As Double?
        Return AskForNumber("Excavation radius (m):")
    End Function

    ''' <summary>The explosive's average catalogue VOD (m/s).</summary>
    Private Function GetVOD() As Double?
        Return AskForNumber(String.Format(My.Resources.UI_Strings.msg_Average_Catalogue_VOD_mps, ""))
    End Function

    ''' <summary>The column delta (s).</summary>
    Private Function GetColumnDelta() As Double?
        Return AskForNumber(String.Format(My.Resources.UI_Strings.msg_Column_Delta_sec, ""))
    End Function

    ''' <summary>The number of decks, a whole number; anything else gives Nothing.</summary>
    Private Function GetNoOfDecks() As Double?
        Dim answer As String = DialogFactory.InputBox("Number of decks:", Text, "", False)
        Dim n As Integer
        If answer Is Nothing OrElse Not Integer.TryParse(answer, n) Then Return Nothing
        Return n
    End Function

    ''' <summary>The volume (m³) the charge volume summary starts from; Nothing when none is given.</summary>
    Private Function GetStartingVolume() As Double?
        Return AskForNumber("Starting volume (m³):")
    End Function

    ''' <summary>
    ''' The time delay (s) of the new blast, asked in milliseconds as the form's other delay is, so
    ''' 25 gives 0.025.
    ''' </summary>
    Private Function GetTimeDelay() As Double?
        Dim ms = AskForNumber("Time delay of the new blast (ms):")
        If ms Is Nothing Then Return Nothing
        Return ms.Value / 1000
    End Function

    ''' <summary>Gamma, the density (t/m³) of the rock the new blast breaks: tonnes = m³ × gamma.</summary>
    Private Function GetGamma() As Double?
        Return AskForNumber("Gamma, rock density (t/m³):")
    End Function

    ''' <summary>
    ''' Whether the new blast's charges are productive (break ore) or not (break host rock); Cancel
    ''' gives Nothing.
    ''' </summary>
    Private Function GetChargeProductive() As Boolean?
        Select Case MessageBox.Show("Are the charges of the new blast productive (breaking ore)?", Text, MessageBoxButtons.YesNoCancel)
            Case DialogResult.Yes
                Return True
            Case DialogResult.No
                Return False
            Case Else
                Return Nothing
        End Select
    End Function

#End Region

#Region "Powder factor"

    ''' <summary>
    ''' The powder factor (kg/t) of the blasts in the list: their explosive mass over their tonnage.
    ''' A blast made here counts with the tonnage it was made with, another with its own total
    ''' tonnage; blasts without a positive tonnage are left out. Nothing when no blast is left.
    ''' </summary>
    Private Function GetPowderFactor() As Double?
        Dim mass As Double = 0
        Dim tonnes As Double = 0
        For Each listedBlast As Blast In BlastListBox.Items
            Dim t As Double
            If Not blastTonnage.TryGetValue(listedBlast, t) Then t = listedBlast.TotalTonnage
            If Double.IsNaN(t) OrElse Double.IsInfinity(t) OrElse t <= 0 Then Continue For
            mass += listedBlast.MassOfExplosives
            tonnes += t
        Next
        If tonnes <= 0 Then Return Nothing
        Return mass / tonnes
    End Function

#End Region

#Region "Blasts"

    ''' <summary>
    ''' Charges the holes and slots from start_of_charge, plug_distance short of a breakthrough toe,
    ''' with no minimum length and no stemming, and makes a blast of the new charges with its break
    ''' mesh (the resolution given, the form's iso distance and colour). The blast goes into the
    ''' scenario, not into the list, and nothing is logged; the swell factor only turns a volume
    ''' into a logged one (as in CreateNewBlast), so it has no use here.
    ''' </summary>
    Private Function BlastFromHolesAndSlots(ByVal explosive As Explosive, ByVal primer As Primer, ByVal detonator As Detonator, ByVal holes As List(Of Hole), ByVal slots As List(Of Slot), ByVal swell_factor As Double, ByVal start_of_charge As Double, ByVal plug_distance As Double, ByVal resolution As Double, ByVal delete_existing_charges As Boolean) As Blast
        ClearCharges(holes, slots, False)
        ChargeHoles(explosive, primer, detonator, holes, slots, plug_distance, start_of_charge, 0, 0, delete_existing_charges)
        Return CreateMeshedBlast(holes, slots, resolution, GetBlastColor())
    End Function

    ''' <summary>
    ''' Charges the holes and slots (ChargeHoles' rules), makes a blast of the new charges with its
    ''' break mesh, and gives it its timing and broken volume: the blast starts time_delay (s) later
    ''' (its start delay, and its priming points fire that much later), its break volume is broken
    ''' ore when the charges are productive, host rock when not, and its tonnage is that volume
    ''' times gamma. One log line gives the swollen volume (volume × swell factor) and the powder
    ''' factor of the blasts listed before it (blank when there is none).
    ''' </summary>
    Private Function CreateNewBlast(ByVal explosive As Explosive, ByVal primer As Primer, ByVal detonator As Detonator, ByVal holes As List(Of Hole), ByVal slots As List(Of Slot), ByVal swell_factor As Double, ByVal start_of_charge As Double, ByVal plug_distance As Double, ByVal resolution As Double, ByVal powder_factor As Double?, ByVal minimum_charge_length As Double, ByVal time_delay As Double, ByVal gamma As Double, ByVal productive As Boolean, ByVal stemming As Double, ByVal fill_color As Color) As Blast
        ClearCharges(holes, slots, False)
        ChargeHoles(explosive, primer, detonator, holes, slots, plug_distance, start_of_charge, minimum_charge_length, stemming, False)
        Dim blast As Blast = CreateMeshedBlast(holes, slots, resolution, fill_color)

        blast.TimingParameters = New UUBase.RingGeneration.TimingParameters With {.StartDelay = time_delay}
        For Each c As Charge In blast.Charges
            For Each p As PrimingPoint In c.primingPoints
                p.PrimeTime += time_delay
            Next
        Next

        Dim vol As Double = Math.Abs(blast.BreakMesh.Volume)
        If productive Then
            blast.OreVolumeBroken = vol
        Else
            blast.HostRockVolumeBroken = vol
        End If
        blastTonnage(blast) = vol * gamma

        LogWrite(String.Format("Blast ID: {0}, swollen volume {1}, powder factor of the listed blasts before it {2}", blast.Id, vol * swell_factor, powder_factor))
        Return blast
    End Function

    ''' <summary>
    ''' A blast of the charges not yet in one (CreateBlast), in the colour given, with the break mesh
    ''' around them: the resolution given as cell size, the form's iso distance as radius.
    ''' </summary>
    Private Function CreateMeshedBlast(ByVal holes As List(Of Hole), ByVal slots As List(Of Slot), ByVal resolution As Double, ByVal fill_color As Color) As Blast
        Dim blast As Blast = CreateBlast(holes, slots)
        blast.Color = fill_color

        Dim all_segments As New List(Of LineSegment)
        Dim hole_segments As List(Of LineSegment) = GetChargeSegments(holes, blast.Index)
        Dim slot_segments As List(Of LineSegment) = getLineSegments(slots, blast.Index)
        If hole_segments IsNot Nothing AndAlso hole_segments.Count > 0 Then all_segments.AddRange(hole_segments)
        If slot_segments IsNot Nothing AndAlso slot_segments.Count > 0 Then all_segments.AddRange(slot_segments)

        blast.BreakMesh = getWireframeMesh(all_segments, resolution, GetForwardFlyerIsoDistanceFromTextbox().Value, fill_color)
        blast.BreakMesh.Color = fill_color
        Return blast
    End Function

#End Region

End Class
