' Computes charge volumes and adjusts blast timing and products for the slot_blast form. Button
' handlers read parameters through Get* calls and give up when a required one returns Nothing,
' then pass the selected holes and slots to helpers. For volumes, getLineSegments collects charge
' segments hole by hole and hands them to getWireframeMesh. That method runs an isosurface mesher
' on a worker thread, waits for it, and posts progress to ProgressBar1 through the captured
' synchronization context. The summary, time-delta and product handlers walk blasts, charges and
' priming points, and either log figures or change those objects in place.
Imports DevComponents.DotNetBar.Controls
Imports calmeZo.IO

Imports UUBase.Common.Core
Imports UUBase.Common.IO

Imports UUBase.Common.Math.Geometry
Imports UU_IO
Imports UU_CAD
Imports calmeZo.UI.Controls
Imports DevComponents.AdvTree
Imports System.Threading
Imports System.Drawing.Drawing2D
Imports DevComponents.DotNetBar
Imports Aegis.Extensions

Partial Public Class slot_blast
    Inherits Form

    ''' <summary>
    ''' Cancellation source of the latest mesher run; getWireframeMesh cancels the old one and
    ''' replaces it on each call.
    ''' </summary>
    Private meshingCancellation As CancellationTokenSource
    ''' <summary>
    ''' Last message and percent given to UpdateProgressBar, kept so a repeated identical report
    ''' posts nothing.
    ''' </summary>
    Private lastProgressMessage As String
    Private lastProgressPercent As Integer

#Region "Compute Models"

#Region "Build Model"

#Region "Get Segments"
    ''' <summary>
    ''' Collects segments from GetChargeSegments for each hole, passing drop through. Returns
    ''' Nothing for a null or empty list, and an empty list when holes exist but yield no segments.
    ''' </summary>
    Private Function getLineSegments(holeList As List(Of Hole), [drop] As Boolean) As List(Of LineSegment)
        If holeList Is Nothing OrElse holeList.Count = 0 Then Return Nothing

        Dim ls As New List(Of LineSegment)
        Dim l As List(Of LineSegment)
        For Each h As Hole In holeList
            l = GetChargeSegments(h, [drop])
            If l IsNot Nothing AndAlso l.Count > 0 Then
                ls.AddRange(l)
            End If
        Next
        getLineSegments = ls
    End Function

    ''' <summary>
    ''' Same as the hole overload, but walks every hole of every slot.
    ''' </summary>
    Private Function getLineSegments(slotList As List(Of Slot), [drop] As Boolean) As List(Of LineSegment)
        If slotList Is Nothing OrElse slotList.Count = 0 Then Return Nothing

        Dim ls As New List(Of LineSegment)
        Dim l As List(Of LineSegment)
        For Each s As Slot In slotList
            For Each h As Hole In s.Holes
                l = GetChargeSegments(h, [drop])
                If l IsNot Nothing AndAlso l.Count > 0 Then
                    ls.AddRange(l)
                End If
            Next
        Next
        getLineSegments = ls
    End Function

    ''' <summary>
    ''' Passes the integer n to GetChargeSegments instead of the drop flag; null and empty handling
    ''' match the other overloads.
    ''' </summary>
    Private Function getLineSegments(slotList As List(Of Slot), n As Integer) As List(Of LineSegment)
        If slotList Is Nothing OrElse slotList.Count = 0 Then Return Nothing

        Dim ls As New List(Of LineSegment)
        Dim l As List(Of LineSegment)
        For Each s As Slot In slotList
            For Each h As Hole In s.Holes
                l = GetChargeSegments(h, n)
                If l IsNot Nothing AndAlso l.Count > 0 Then
                    ls.AddRange(l)
                End If
            Next
        Next
        getLineSegments = ls
    End Function
#End Region

#End Region

#Region "Create Wireframe Mesh"
    ''' <summary>
    ''' Meshes the segments with cellsize as grid spacing and r as radius, and returns the result
    ''' tagged BreakMesh in the given colour; the call blocks until meshing ends.
    ''' </summary>
    Private Function getWireframeMesh(lsl As List(Of LineSegment), cellsize As Double, r As Double, [color] As Drawing.Color) As AegisMesh
        ProgressBar1.Value = 0
        ' The field is never cleared after a run, so every call after the first takes this branch;
        ' DoEvents lets the restarting text repaint before the cancel.
        If meshingCancellation IsNot Nothing Then
            ProgressBar1.Text = My.Resources.UI_Strings.str_Restarting
            System.Windows.Forms.Application.DoEvents()
            If meshingCancellation IsNot Nothing Then
                meshingCancellation.Cancel() 'cancel the previous run if it is still in process
            End If
        End If

        Dim bb As New LineSegmentsBoundingBox(lsl)
        ' Captured on the calling thread so the mesher's progress reports can be posted back to
        ' it.
        Dim context As SynchronizationContext = SynchronizationContext.Current
        meshingCancellation = New CancellationTokenSource()

        ' ToList makes a new list, so adding the blasts' break meshes below leaves the project's
        ' mesh collection unchanged.
        Dim ml As List(Of AegisMesh) = _global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Void).ToList()
        Dim bl As Blast
        For Each bl In _global.ActiveProject.ActiveScenario.Blasts
            If bl.BreakMesh IsNot Nothing Then
                ' Each blast break mesh is wrapped, named from the blast Id and retyped to
                ' BreakMesh.
                ml.Add(New AegisMesh(bl.BreakMesh, String.Format(My.Resources.UI_Strings.str_Break_Mesh_from, bl.Id), AegisMesh.MeshType.Unspecified) With {.Type = AegisMesh.MeshType.BreakMesh})
            End If
        Next
        Dim issm2 As New IsoSurfaceSegmentMesher2(context, meshingCancellation, ml)
        AddHandler issm2.Progress, AddressOf Me.UpdateProgressBar
        Dim t As Thread = issm2.IsosurfaceThread(bb, r, cellsize, True)

        ' Start followed by Join runs meshing on another thread but waits here, so IsoSurface is
        ' complete when read below.
        t.Start()
        t.Join()
        ProgressBar1.Value = 0

        getWireframeMesh = New AegisMesh(issm2.IsoSurface, [color], "", "", AegisMesh.MeshType.BreakMesh)
    End Function

    ''' <summary>
    ''' Progress handler given to the mesher. It posts only when the message or percent changed, and
    ''' clamps the percent to 0..100, so 130 shows as 100 and -5 as 0.
    ''' </summary>
    Private Sub UpdateProgressBar(contxt As SynchronizationContext, msg As String, p As Integer)
        If Not (msg = lastProgressMessage And p = lastProgressPercent) Then
            lastProgressMessage = msg
            lastProgressPercent = p
            ' The posted lambda reads lastProgressMessage and lastProgressPercent when it runs, so it shows whatever values were
            ' stored last.
            contxt.Post(Sub()
                            ProgressBar1.Text = lastProgressMessage
                            ProgressBar1.Value = Math.Min(100, Math.Max(0, lastProgressPercent))
                        End Sub, Nothing)
        End If
    End Sub

#End Region

#Region "Volume From Selection Button"

    ''' <summary>
    ''' Asks in turn for radius, VOD, column delta and deck count, and stops silently at the first
    ''' that returns Nothing. By argument order, the column delta becomes getVolumeFromSelection's
    ''' d, used as mesh cell size, and the VOD becomes c, used as the multiplier.
    ''' </summary>
    Private Sub BtnVolumeFromHoles_Click(sender As System.Object, e As System.EventArgs) Handles VolumeFromChargesButton.Click
        Dim r As Nullable(Of Double)
        Dim c As Nullable(Of Double)
        Dim d As Nullable(Of Double)
        Dim n As Nullable(Of Double)
        Dim cr As Drawing.Color
        Dim v As Double

        r = GetExcavationRadius()
        If r IsNot Nothing Then
            c = GetVOD()
            If c IsNot Nothing Then
                d = GetColumnDelta()
                If d IsNot Nothing Then
                    n = GetNoOfDecks()
                    If n IsNot Nothing Then
                        cr = GetBlastColor()
                        v = getVolumeFromSelection(ScenariosTree.GetSelectedHoles(), ScenariosTree.GetSelectedSlots(), r, d, n, c, cr)
                        LogWrite(String.Format(My.Resources.UI_Strings.msg_Charge_Volume_in_cubiesm, v))
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Merges segments from loose holes and from slot holes (drop off), meshes them, and scales the
    ''' absolute mesh volume by c. For example, a volume of -12.5 with c = 2 gives 25, whatever the
    ''' sign of the mesh volume.
    ''' </summary>
    Private Function getVolumeFromSelection(ByVal holelist As List(Of Hole), ByVal slotlist As List(Of Slot), ByVal r As Double, ByVal d As Double, ByVal n As Double, ByVal c As Double, ByVal cr As System.Drawing.Color) As Double
        Dim ls As List(Of LineSegment) = getLineSegments(holelist, False)
        Dim lls As List(Of LineSegment) = getLineSegments(slotlist, False)
        Dim nls As New List(Of LineSegment)

        If ls IsNot Nothing AndAlso ls.Count > 0 Then nls.AddRange(ls)
        If lls IsNot Nothing AndAlso lls.Count > 0 Then nls.AddRange(lls)

        Return Math.Abs(getWireframeMesh(nls, d, r, cr).Volume) * c
    End Function

#End Region

#Region "Charge Volume Summary"
    ''' <summary>
    ''' A missing starting volume becomes 0 instead of aborting. The excavation radius and VOD are
    ''' required and arrive as TotalChargeVolume's VOD and dt.
    ''' </summary>
    Private Sub BtnTotalVolume_Click(sender As System.Object, e As System.EventArgs) Handles VolumeSummaryButton.Click
        Dim r As Nullable(Of Double)
        Dim c As Nullable(Of Double)
        Dim d As Nullable(Of Double)

        r = GetStartingVolume()
        If r Is Nothing Then r = New Double
        c = GetExcavationRadius()
        If c IsNot Nothing Then
            d = GetVOD()
            If d IsNot Nothing Then TotalChargeVolume(r, c, d)
        End If
    End Sub

    ''' <summary>
    ''' Logs one row per blast: its volume is Abs(BreakMesh.Volume) * dt, or 0 without a break mesh,
    ''' added to a running sum seeded with balls. The row also shows that volume times VOD and the
    ''' sum minus it. For example, balls 10, dt 2, mesh volume -3 and VOD 0.5 give 6, 16, 3 and 13.
    ''' </summary>
    Private Sub TotalChargeVolume(balls As Double, VOD As Double, dt As Double)
#Region "Individual Columns"
        Dim dblVolumeSum As Double
        Dim vnew As Double
        Dim dtt As Double
#End Region

        LogWrite(My.Resources.UI_Strings.msg_Per_Hole_Volume_cbm)
        LogWrite(String.Format(My.Resources.UI_Strings.msg_Average_Catalogue_VOD_mps, balls))
        LogWrite(String.Format(My.Resources.UI_Strings.msg_Column_Delta_sec, VOD))
        LogWrite(String.Format("", dt))
        LogWrite("")
        LogWrite(My.Resources.UI_Strings.msg_Top_of_Collar_Calculations)
        LogWrite(String.Format(My.Resources.UI_Strings.subheaders_column_Cumulative_Volume_Column_Column, balls, "", "", ""))

        dblVolumeSum = balls

        ' For Each casts each item to Blast, so a non-Blast item in the list box throws.
        For Each bl As Blast In BlastListBox.Items
            vnew = 0.0
            If bl.BreakMesh IsNot Nothing Then
                vnew = Math.Abs(bl.BreakMesh.Volume) * dt
            Else
                vnew = 0.0
            End If

            dblVolumeSum += vnew
            dtt = vnew * VOD

            LogWrite(String.Format(My.Resources.UI_Strings.subvalues_ID_Column_Volume_Column_Column_Column, bl.Id, vnew, dblVolumeSum, dtt, dblVolumeSum - dtt))
        Next
    End Sub
#End Region

#Region "Add Col Delta"
    Private Sub btnAddTimeDelta_Click(sender As System.Object, e As System.EventArgs) Handles AddTimeDeltaButton.Click
        addPrimeTime()
    End Sub

    ''' <summary>
    ''' Adds the entered delay, converted from milliseconds to seconds, to every priming point of
    ''' every charge in the selected blasts, so 250 adds 0.25. It adds rather than sets, so running
    ''' twice doubles the shift and a negative entry moves times earlier.
    ''' </summary>
    Private Sub addPrimeTime()
        If BlastListBox.SelectedItems.Count > 0 Then
            Dim msg As String = calmeZo.UI.Controls.Dialogs.DialogFactory.InputBox(My.Resources.UI_Strings.msg_Enter_desired_millisecond_delay_for_selected_blasts, "", "", False)
            Dim ms As Double = 0.0
            ' TryParse uses the current culture, so the decimal separator follows the user's
            ' locale.
            If Double.TryParse(msg, ms) Then
                ms /= 1000
                Dim b As Blast
                For Each b In BlastListBox.SelectedItems
                    If b.Charges IsNot Nothing AndAlso b.Charges.Count > 0 Then
                        For Each c As Charge In b.Charges
                            If c.primingPoints IsNot Nothing AndAlso c.primingPoints.Count > 0 Then
                                For Each p As PrimingPoint In c.primingPoints
                                    p.PrimeTime += ms
                                Next
                            End If
                        Next
                    End If
                Next
            Else
                MessageBox.Show(My.Resources.UI_Strings.msg_Please_enter_a_valid_number)
            End If
        Else
            MessageBox.Show(My.Resources.UI_Strings.msg_Please_select_blasts_to_add_time_delta)
        End If
    End Sub

#End Region

#Region "Set ED and Detonator"

    ''' <summary>
    ''' Acts only when IsBlastDrillingInfoSelected is true, then applies the chosen explosive,
    ''' primer and detonator to the selected holes and slots.
    ''' </summary>
    Private Sub SetExplosiveDetonator_Click(sender As System.Object, e As System.EventArgs) Handles ChangeProductsButton.Click
        Dim exp As Explosive
        Dim pri As Primer
        Dim det As Detonator

        If IsBlastDrillingInfoSelected() Then
            exp = GetExplosive()
            pri = GetPrimer()
            det = GetDetonator()

            SetExplosiveDetonator(exp, pri, det, ScenariosTree.GetSelectedHoles(), ScenariosTree.GetSelectedSlots())
        End If
    End Sub

    ''' <summary>
    ''' Slots are handled through their holes' charges and again through each deck's charges; a
    ''' charge reached both ways just receives the same products twice.
    ''' </summary>
    Private Sub SetExplosiveDetonator(ex As Explosive, pr As Primer, dt As Detonator, hl As List(Of Hole), sl As List(Of Slot))
        If hl IsNot Nothing AndAlso hl.Count > 0 Then
            SetExplosiveDetonator(hl, ex, pr, dt)
        End If

        If sl IsNot Nothing AndAlso sl.Count > 0 Then
            For Each s As Slot In sl
                SetExplosiveDetonator(s.Holes.ToList(), ex, pr, dt)
                For Each sd As SlotDeck In s.Decks
                    If sd.Charges IsNot Nothing AndAlso sd.Charges.Count > 0 Then
                        For Each c As Charge In sd.Charges
                            SetExplosiveDetonator(c, ex, pr, dt)
                        Next
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Skips holes whose Charges is Nothing or empty; hl itself must not be Nothing, which both
    ''' callers ensure.
    ''' </summary>
    Private Sub SetExplosiveDetonator(hl As List(Of Hole), ex As Explosive, pr As Primer, dt As Detonator)
        For Each h As Hole In hl
            If h.Charges IsNot Nothing AndAlso h.Charges.Count > 0 Then
                For Each c As Charge In h.Charges
                    SetExplosiveDetonator(c, ex, pr, dt)
                Next
            End If
        Next
    End Sub

    Private Sub SetExplosiveDetonator(c As Charge, ex As Explosive, pr As Primer, dt As Detonator)
#Region "For Loop"
        ' Changes only charges whose BlastId equals -1; any other charge keeps its explosive and
        ' priming products.
        If c.BlastId = -1 Then
            c.Explosive = ex
            ' Every priming point of the charge gets the same primer and detonator.
            If c.primingPoints IsNot Nothing Then
                If c.primingPoints.Count > 0 Then
                    For Each p As PrimingPoint In c.primingPoints
                        p.Primer = pr
                        p.Detonator = dt
                    Next
                End If
            End If
        End If
#End Region
    End Sub

#End Region

#End Region
End Class
