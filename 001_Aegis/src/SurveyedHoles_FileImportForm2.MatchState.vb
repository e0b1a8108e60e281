' Imports the binding-list, core, surveyed-hole and project-tree namespaces for a partial class
' that prepares and matches surveyed ring sets inside the import form. When the chosen ring set
' changes, aoye clones the source set in aowc into aowa, splits off previously surveyed holes
' through aoyc, folds slot holes into their rings and then calls aoyo and aoyt on the match list
' aowo. aoyd clones the chosen scenario aovw into aovz, which aoye later clears of blasts. aoyf
' refreshes every ring match's hole matches and redraws the selected match aowq. aoyh and aoyi
' reset the chosen objects, and aoyj fills the project tree from the four mesh lists.
Imports UUBase.Common.BindingList
Imports UUBase.Common.Core
Imports Aegis.SureveyedHoles
Imports ProjectTree.NodeClass

Partial Public Class SurveyedHoles_FileImportForm2
    Inherits ChildFormSuperClass
    Implements IParentForm, INotifyPropertyChangedNotification

    Private aovs As List(Of AegisMesh)

    Private aovt As List(Of AegisMesh)

    Private aovu As List(Of AegisMesh)

    Private aovv As List(Of AegisMesh)

    Private aovw As Scenario

    Private aovx As Project

    Private aovz As Scenario

    Private aowa As RingSet

    Private aowb As RingSet

    Private aowc As RingSet

    Private aowe As List(Of Hole)

    Private aowf As List(Of RingEntity)

    Private aowo As StromaBindingList(Of RingMatch)

    Private aowp As Dictionary(Of RingMatch, StromaBindingList(Of HoleMatch))

    Private aowq As RingMatch

    Private aowr As Dictionary(Of RingMatch, StromaBindingList(Of Object))

    Private aoxp As Double

    ''' <summary>
    ''' Splits off surveyed holes. Rings where every hole is surveyed are removed from the set and
    ''' kept whole in aowf. Rings where only some holes are surveyed lose those holes to aowe. For
    ''' example, a ring with 5 holes, 2 of them surveyed, keeps 3 and sends 2 to aowe, while a ring
    ''' whose 3 holes are all surveyed goes to aowf intact.
    ''' </summary>
    Private Sub aoyc(ByVal ringSetToExamine As RingSet)
        If ringSetToExamine?.RingEntities Is Nothing Then
            Return
        End If
        aowe = New List(Of Hole)()
        aowf = New List(Of RingEntity)()

        Dim ringSetContainsPreviouslySurveyedHoles As Boolean = False

        Dim cList As List(Of RingEntity) = New List(Of RingEntity)()

        Dim l As List(Of Hole)
        For Each entity In ringSetToExamine.RingEntities
            ' A non-zero hole count converts to True, so null or empty rings are skipped.
            If entity.Ring IsNot Nothing AndAlso entity.Ring.Holes.Count Then
                l = New List(Of Hole)()
                For Each hole In entity.Ring.Holes
                    If hole.IsSurveyed Then
                        l.Add(hole)
                    End If
                Next
                If l.Count > 0 Then ringSetContainsPreviouslySurveyedHoles = True
                If entity.Ring.Holes.Count = l.Count Then

                    cList.Add(entity)
                    ' Clearing the list means a ring that goes to aowf keeps all of its own holes.
                    l.Clear()
                End If
                For Each hole In l
                    entity.Ring.Holes.Remove(hole)
                    ' After removal, each moved hole still points back to the ring it came from.
                    hole.Ring = entity.Ring
                Next
                aowe.AddRange(l)
            End If
        Next

        If cList.Count > 0 Then
            ringSetContainsPreviouslySurveyedHoles = True
        End If

        ' Removal waits until the scan is over so the collection is not changed while it is being
        ' enumerated.
        For Each ringEntity In cList
            ringSetToExamine.RingEntities.Remove(ringEntity)
        Next

        aowf.AddRange(cList)
        ' The header is shown if any surveyed hole was found, whether in a partly surveyed ring or
        ' a fully surveyed one.
        If ringSetContainsPreviouslySurveyedHoles Then

            StromaSuperGrid_Rings.PrimaryGrid.Header.Text = My.Resources.UI_Strings.str_Previously_surveyed_rings_and_holes
            StromaSuperGrid_Rings.PrimaryGrid.Header.Visible = True
        End If
    End Sub

    Private Sub aoyd(ByVal sender As Object, ByVal e As ComponentModel.PropertyChangedEventArgs)
        aoyk()
        ' aovz is a clone, so edits to it leave the chosen scenario aovw untouched.
        If aovw IsNot Nothing Then
            aovz = aovw.Clone()
            aovz.ID = ExportSurveyPlantoTestNameBuildMaker(aovz.ID, aovx, 0)
            aoyl()
            apan()
        End If
    End Sub

    Private Sub aoye(ByVal sender As Object, ByVal e As ComponentModel.PropertyChangedEventArgs)
        aoyl()
        StromaSuperGrid_Rings.PrimaryGrid.Header.Visible = False
        If aowc IsNot Nothing Then

            ' Working on a clone keeps aowc unchanged across repeated selections. IDs are made
            ' unique before aoyc runs, so the holes it moves out carry distinct IDs.
            aowa = aowc.Clone()
            aowa.Scenario = aovw

            aowa.EnforceUniqueRingAndHoleIDs()
            aoyc(aowa)

            If aovz IsNot Nothing Then
                ScenarioExtensions.DeleteAllBlasts(aovz)
            End If

            For Each ringEntity In aowa.RingEntities
                If ringEntity.Ring.Slot IsNot Nothing Then
                    ' Slot holes move into the ring before the slot is deleted. A slot with ID S1
                    ' and a hole with ID H3 gives S1_H3, and the Contains check stops the prefix
                    ' from being added again if the hole already carries it.
                    For Each hole In ringEntity.Ring.Slot.Holes
                        'The drill will not allow duplicates, so add the slot info to the surveyed hole id
                        If Not hole.Id.Contains(ringEntity.Ring.Slot.Id) Then
                            hole.Id = String.Format("{0}_{1}", ringEntity.Ring.Slot.Id, hole.Id)
                        End If
                        ringEntity.Ring.Holes.Add(hole)
                    Next
                    ringEntity.DeleteSlot(False)
                End If
            Next

            If aowc.Drill IsNot Nothing Then
                Dim drillingTransformation = CType(aowc.Drill.IREDESTransformation, IREDES.Core.Ring.Transformation)
                TransformationType = drillingTransformation
            End If

            aoyo()
            aoyt(aowo)

        End If

        ' The drill's pivot height is cached in aoxp and shown in the height box.
        If aowa IsNot Nothing AndAlso aowa.Drill IsNot Nothing Then
            aoxp = aowa.Drill.PivotPointHeight

            TxtBx_DrillHeight.Value = aoxp
        End If

        apao()
    End Sub

    Private Sub aoyf()
        If aowo Is Nothing Then Return

        ' Null entries are skipped. For every other match, aowr and aowp must hold an entry,
        ' because the Dictionary indexer throws on a missing key.
        For Each ringMatch In aowo.Where(Function(u) u IsNot Nothing)
            apbo(ringMatch.PlannedRing, ringMatch.SurveyedRing)

            For Each holeMatch As HoleMatch In aowr(ringMatch)
                holeMatch.Update()
            Next
            For Each holeMatch In aowp(ringMatch)
                holeMatch.Update()
            Next
        Next

        aoyr(aowq)
        ' Old paths are cleared so that only the selected match's surveyed and planned holes are
        ' drawn before the viewport is invalidated.
        CadViewport.CADPaths.Clear()

        If aowq IsNot Nothing Then

            If aowq.SurveyedRing IsNot Nothing Then

                For Each hole In aowq.SurveyedRing.Ring.Holes

                    CadViewport.CADPaths.AddRange(DrawHole(hole))
                Next
            End If
            If aowq.PlannedRing IsNot Nothing Then

                For Each hole In aowq.PlannedRing.Ring.Holes

                    CadViewport.CADPaths.AddRange(DrawHole(hole))
                Next
            End If
        End If

        CadViewport.Invalidate()
        apbr()

    End Sub

    Private Sub aoyg(ByVal sender As Object, ByRef e As CancelPropertyNotificationEventArgs)
        Select Case e.PropertyName
            Case ""
            Case ""
                aoyh(Me, e)
            Case ""
                aoyi(Me, e)
        End Select
    End Sub

    Private Sub aoyh(ByVal sender As Object, ByVal e As EventArgs)
        ' Clears the scenario and its clone along with all ring sets, so the ring-set state has to
        ' be rebuilt after a new scenario is chosen.
        aovw = Nothing
        aovz = Nothing
        aowa = Nothing
        aowb = Nothing
        aowc = Nothing
        aoyu()
    End Sub

    Private Sub aoyi(ByVal sender As Object, ByRef e As CancelPropertyNotificationEventArgs)
        ' Scenario fields are left as they are, and only the ring sets are cleared.
        aowa = Nothing
        aowb = Nothing
        aowc = Nothing
        aoyu()
    End Sub

    ''' <summary>
    ''' aovs, aovu and aovt each go under their own labelled collection node, while aovv meshes are
    ''' added directly under the wireframes node. All four lists must be non-null before this runs.
    ''' </summary>
    Private Sub aoyj(ByVal root As ProjectTreeRoot)
        ProjectTreeControl.ProjectTree = root
        ProjectTreeControl.ShowProjectRoot = False
        ProjectTreeControl.AllowActions = False
        ProjectTreeControl.AllowMeshAssignment = False
        ProjectTreeControl.AllowRename = False

        Dim wireframes As New WireframeCollectionNode(_global, True)
        wireframes.Expanded = True
        root.add(wireframes)

        Dim voids As New MeshCollectionTreeNode(My.Resources.UI_Strings.str_Voids, MeshCollectionTreeNode.MeshCollectionType.Void)
        For Each aegisMesh In aovs
            voids.add(New MeshNode(aegisMesh, Nothing))
        Next
        wireframes.add(voids)
        Dim stopeLimits As New MeshCollectionTreeNode(My.Resources.UI_Strings.str_Stope_Limits, MeshCollectionTreeNode.MeshCollectionType.StopeBoundary)
        For Each aegisMesh2 In aovu
            stopeLimits.add(New MeshNode(aegisMesh2, Nothing))
        Next
        wireframes.add(stopeLimits)

        Dim oreContacts As New MeshCollectionTreeNode(My.Resources.UI_Strings.str_Ore_Contacts_and_Stope_Shapes, MeshCollectionTreeNode.MeshCollectionType.Contact)
        For Each aegisMesh3 In aovt
            oreContacts.add(New MeshNode(aegisMesh3, Nothing))
        Next
        wireframes.add(oreContacts)

        For Each aegisMesh4 In aovv
            wireframes.add(New MeshNode(aegisMesh4, Nothing))
        Next

        wireframes.ShowAllNodes()
    End Sub

End Class
