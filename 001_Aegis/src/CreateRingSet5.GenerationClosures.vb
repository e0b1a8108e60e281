' Finishes a ring-generation run. An lj object holds the generated ring set, a synchronization
' context, an error count and a ring count, and its oki method reports errors, warnings and totals
' through ofz before putting the ring set into the active scenario. Whether or not rings were
' produced, oki removes the previous obu ring set from the scenario, stores the new set in obu,
' and makes it visible and active. An lk object holds one message and colour for ofz, with an
' entry point that takes a state object.
Imports System.ComponentModel
Imports System.Threading
Imports UUBase.Common.Core
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units

Partial Public Class CreateRingSet5
    Inherits ChildFormSuperClass
    Implements INotifyPropertyChanged

#Region "Threading"
    Partial Friend NotInheritable Class lj
        ''' <summary>
        ''' Generated ring set that oki reports on and then adds to the active scenario.
        ''' </summary>
        Public okc As RingSet
        Public okd As SynchronizationContext
        ''' <summary>
        ''' Running error count: oki adds one when the drill has no hole diameters and shows the
        ''' count in its error messages.
        ''' </summary>
        Public oke As Integer
        ''' <summary>
        ''' Ring count quoted in the completion message; oki reads it but never changes it.
        ''' </summary>
        Public okf As Integer
        Public okg As CreateRingSet5

        ''' <summary>
        ''' Successfully completed the patterning
        ''' </summary>
        Friend Sub oki()
            ' The lock on _global is held for the whole method. The inner SyncLock blocks on the
            ' same object re-enter it, because a Monitor lock can be taken again by the thread
            ' that already owns it.
            SyncLock (okg._global)
                SyncLock (okg.odb)
                    ' Any ring set still held in odd is taken out of the scenario before the new
                    ' set is added.
                    If (Not okg.odd Is Nothing) Then
                        okg._global.ActiveProject.ActiveScenario.RingSets.Remove(okg.odd)
                        okg.odd = Nothing
                    End If
                End SyncLock

                ' A drill with no hole diameters counts as an error but does not stop the rest of
                ' the method.
                If (Me.okc.Drill.AvailableHoleDiameters.Count = 0) Then
                    okg.ofz(Me.okd, String.Format(My.Resources.UI_Strings.str_Error_The_selected_drill_doesn_have, okg.ocb.ID), Color.Red)
                    Me.oke += 1
                End If

                Dim rounding As New Rounding()
                ' The limit applies to the stored value, which the converter treats as metres. For
                ' imperial projects the value is shown in feet, so 9 m converts to about 29.5 ft
                ' before rounding.
                If (Me.okc.Drill.MaximumHoleLength < 10.0R) Then
                    Dim lengthConverter As New LengthConverter(Length.Unit.Meter, Length.Unit.Foot)
                    Dim maxLength As Double = Me.okc.Drill.MaximumHoleLength
                    If Not (okg._global.ActiveProject.Metric) Then
                        maxLength = lengthConverter.ConvertFromBase(maxLength)
                    End If
                    maxLength = rounding.Round(maxLength)
                    okg.ofz(Me.okd,
                            String.Format(My.Resources.UI_Strings.str_Warning_The_selected_drill_has, okg.ocb.ID, maxLength, If(Not (okg._global.ActiveProject.Metric), lengthConverter.TargetUnit, lengthConverter.BaseUnit)),
                            Color.Blue)
                End If

                ' With no ring entities the error is reported, but the empty set still replaces
                ' obu and becomes the active ring set. The handler, selection and OK-button steps
                ' of the other branch are skipped.
                If (Me.okc.RingEntities.Count = 0) Then
                    okg.ofz(Me.okd, String.Format(My.Resources.UI_Strings.str_Error_No_rings_generated_Errors, Me.oke.ToString()), Color.Red)
                    SyncLock (okg._global)
                        okg.ofk()
                        If (Not okg.obu Is Nothing) Then
                            If (okg._global.ActiveProject.ActiveScenario.RingSets.Contains(okg.obu)) Then
                                okg._global.ActiveProject.ActiveScenario.RingSets.Remove(okg.obu)
                                okg.obu = Nothing
                            End If
                        End If
                        okg.obu = Me.okc
                        Me.okc.Visible = True
                        okg._global.ActiveProject.ActiveScenario.RingSets.Add(Me.okc)
                        okg._global.ActiveProject.ActiveScenario.ActiveRingSet = Me.okc
                    End SyncLock
                Else
                    Dim message As String = My.Resources.UI_Strings.str_Ring_generation_complete
                    message &= vbCrLf & String.Format(My.Resources.UI_Strings.str_Ring_generation_complete_amount_rings, Me.okf.ToString())
                    okg.ofz(Me.okd, message, Color.Black)

                    If (Me.oke > 0) Then
                        okg.ofz(Me.okd, String.Format(My.Resources.UI_Strings.str_Errors, Me.oke.ToString()), Color.Red)
                    End If

                    Dim diameterConverter As New LengthConverter(Length.Unit.Millimeter, Length.Unit.Inch)

                    For Each entity In Me.okc.RingEntities
                        If (Not entity.Ring Is Nothing) Then
                            If (entity.Ring.GetHolesWithNoCharge().Count > 0) Then
                                okg.ofz(Me.okd, String.Format(My.Resources.UI_Strings.str_Warning_ring_contains_empty_holes, entity.Id), Color.Blue)
                            End If

                            If (entity.Ring.GetHolesWithMissingPrimers().Count > 0) Then
                                okg.ofz(Me.okd, String.Format(My.Resources.UI_Strings.str_Warning_ring_contains_charged_holes, entity.Id), Color.Blue)
                            End If

                            Dim hasSmallHoles As Boolean = False
                            For Each hole In entity.Ring.Holes
                                ' Radius times 2000 turns a radius in metres into a diameter in
                                ' millimetres. A 0.012 m radius gives 24 mm, which is under the 25
                                ' mm limit, so the ring is flagged; one such hole is enough.
                                If (hole.Radius * 2000.0R < 25.0R) Then
                                    hasSmallHoles = True
                                    Exit For
                                End If
                            Next

                            If (hasSmallHoles) Then
                                ' For imperial projects the 25 mm limit is shown in inches, about
                                ' 0.98 in.
                                okg.ofz(Me.okd, String.Format(My.Resources.UI_Strings.str_Warning_ring_contains_holes_with, entity.Id, If(Not okg._global.ActiveProject.Metric, diameterConverter.ConvertFromBase(25.0R), 25.0R), If(Not okg._global.ActiveProject.Metric, diameterConverter.TargetUnit, diameterConverter.BaseUnit)), Color.Blue)
                            End If
                        End If
                    Next

                    okg.ofz(Me.okd, String.Format(My.Resources.UI_Strings.str_holes1, Me.okc.HoleCount.ToString(), okg.ofw(Me.okc.LengthDrilled)), Color.Black)
                    okg.ofz(Me.okd, String.Format(My.Resources.UI_Strings.str_charges1, Me.okc.ChargeCount.ToString(), okg.ofx(Me.okc.MassOfExplosives)), Color.Black)

                    SyncLock (okg._global)
                        okg.ofk()
                        If (Not okg.obu Is Nothing) AndAlso okg._global.ActiveProject.ActiveScenario.RingSets.Contains(okg.obu) Then
                            okg._global.ActiveProject.ActiveScenario.RingSets.Remove(okg.obu)
                            okg.obu = Nothing
                        End If
                        okg.obu = Me.okc
                        ' Unlike the empty-result branch, this one attaches the collection-changed
                        ' handler before the set is added to the scenario.
                        Me.okc.AttachRingEntitiesCollectionChangedHandler()
                        Me.okc.Visible = True
                        okg._global.ActiveProject.ActiveScenario.RingSets.Add(Me.okc)
                        okg._global.ActiveProject.ActiveScenario.ActiveRingSet = Me.okc
                    End SyncLock

                    ' A stored selection index outside the new entity list falls back to the
                    ' middle entity: with 7 entities, obx becomes 7 \ 2 = 3. The list is non-empty
                    ' on this path, so the lookup below stays in range.
                    If (okg.obx < 0 Or okg.obx >= Me.okc.RingEntities.Count) Then
                        okg.obx = Me.okc.RingEntities.Count \ 2
                    End If

                    Me.okc.SelectedRing = Me.okc.RingEntities(okg.obx)

                    ' Only on this successful path does ofc receive property changes from the new
                    ' set, ocg get cleared and OK become enabled.
                    AddHandler Me.okc.PropertyChanged, AddressOf okg.ofc
                    okg.ocg = Nothing

                    okg.okButton.Enabled = True
                End If

                ' When oca is set, the copy-ring plane tree is updated with whichever ring set is
                ' now in obu. The flag is then cleared so the update happens once.
                If (okg.oca) Then
                    If (Not okg.obu Is Nothing) Then
                        okg.AddRingParametersControl.copyRingPlaneTree.UpdateStope(okg.obu)
                    End If
                    okg.oca = False
                End If
            End SyncLock
        End Sub
    End Class

    Friend NotInheritable Class lk
        Public okl As String
        Public okm As Color
        Public okn As CreateRingSet5

        ''' <summary>
        ''' The state argument is ignored; the signature matches SendOrPostCallback, so this method
        ''' can be passed to a SynchronizationContext.
        ''' </summary>
        Friend Sub oko(ByVal state As Object)
            okp()
        End Sub

        ''' <summary>
        ''' Passes the stored message and colour to the two-argument overload of ofz.
        ''' </summary>
        Friend Sub okp()
            okn.ofz(Me.okl, Me.okm)
        End Sub

    End Class

#End Region

End Class
