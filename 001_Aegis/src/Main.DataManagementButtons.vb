' Click handlers on the main ribbon form that open child windows: a reference-line extrude tool, a
' mesh properties view, a break calculator, and DBAdmin grids for mine, rock, explosive, primer,
' detonator, drill rig and supplier data. Each DBAdmin handler takes the matching object from the
' active project when the chain leading to it is not Nothing, passes it to the form, and hooks the
' form's FormClosed to PopulateRockComboBoxes. That refill keeps the ore and host-rock ribbon
' combo boxes in step with any edits made in the grids. The extrude button sends its click through
' the menu item, so both routes run the same reference-line check.
Imports System.ComponentModel
Imports Aegis.My.Resources
Imports DevComponents.DotNetBar
Imports UU_CAD

Partial Public Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm
    Implements IParentForm
    Implements INotifyPropertyChanged

#Region "Class variables for supporting the populating the ComboBoxex on the Tool Ribbon Bar"
    ''' <summary>
    ''' These two managers fill the ribbon's ore and host-rock combo boxes. Either may be Nothing,
    ''' and PopulateRockComboBoxes skips whichever one is.
    ''' </summary>
    Private myOreComboProvider As ComboBoxProviderManager2(Of UUBase.Common.Core.Rock)
    Private myHostRockComboProvider As ComboBoxProviderManager2(Of UUBase.Common.Core.Rock)
#End Region

#Region "Global Settings parameter"
#End Region

#Region "Class properties"

#End Region

#Region "Menu and Ribbon bars Button event handlers"

#Region "Menu bars"

#Region "CAD"

    Private Sub RefLinePickerButtonItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExtrudeAlongReferenceLineMenuItem.Click
        ' The Then branch is empty, so execution only continues when CADPaths exists and holds at
        ' least one path. For example, a project with zero paths gets the error message and
        ' returns before the state change or the new form.
        If myu.ActiveProject.CADPaths IsNot Nothing AndAlso myu.ActiveProject.CADPaths.Count <> 0 Then
        Else
            MessageBox.Show(Me, UI_Strings.str_No_reference_line_set, UI_Strings.str_Error)
            Return
        End If

        ' ChangeState receives Nothing before the extrude form opens, and that form gets the same
        ' StateManager and viewport.
        StateManager.ChangeState(Nothing)
        ShowChildForm(New ExtrudeStopeAlongReferenceLine2(myu, CadViewport, StateManager))
    End Sub

    Private Sub ExtrudeButton_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles ExtrudeButton.Click
        ' RaiseClick runs RefLinePickerButtonItem_Click, so the missing-reference-line guard
        ' applies to this button as well.
        ExtrudeAlongReferenceLineMenuItem.RaiseClick()
    End Sub

    ''' <summary>
    ''' The mesh to show comes from the selection event args rather than from any field on this
    ''' form.
    ''' </summary>
    Private Sub ShowMeshProperties(ByVal sender As System.Object, ByVal args As MeshSelectionState.MeshSelectionEventArgs)
        ShowChildForm(New WireframeProperties7(myu, args.SelectedMesh, UI_Strings.str_Mesh_Properties))
    End Sub
#End Region

    Private Sub Mine_DatabaseButton_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles MineDatabaseButton.Click
        Dim ore As DBAdmin.MainForm
        ' The Mine grid opens with the project's Mine passed as its current item.
        ore = New DBAdmin.MainForm(myu, myu.ActiveRepository, DBAdmin.MainForm.GridToDisplay.Mine, myu.ActiveProject.Mine)
        AddHandler ore.FormClosed, AddressOf Me.PopulateRockComboBoxes
        ShowChildForm(ore)
    End Sub

    Private Sub RockDataManagementButton_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles RockDataManagementButton.Click
        Dim ore As DBAdmin.MainForm
        ' Ore and host rock both open the Rock grid. They differ only in the project object
        ' passed, Ore here and HostRock below.
        ore = New DBAdmin.MainForm(myu, myu.ActiveRepository, DBAdmin.MainForm.GridToDisplay.Rock, myu.ActiveProject.Ore)
        AddHandler ore.FormClosed, AddressOf Me.PopulateRockComboBoxes
        ShowChildForm(ore)
    End Sub

    Private Sub HostRockDataManagementButton_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles HostRockDataManagementButton.Click
        Dim Rock As DBAdmin.MainForm
        Rock = New DBAdmin.MainForm(myu, myu.ActiveRepository, DBAdmin.MainForm.GridToDisplay.Rock, myu.ActiveProject.HostRock)
        AddHandler Rock.FormClosed, AddressOf Me.PopulateRockComboBoxes
        ShowChildForm(Rock)
    End Sub

    Private Sub ExplosiveDataManagementButton_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles ExplosiveDataManagementButton.Click
        Dim ore As DBAdmin.MainForm
        Dim oExpl As UUBase.Common.Core.Explosive
        oExpl = Nothing
        ' AndAlso short-circuits, so a missing LoadingParameters never has its Explosive read. In
        ' that case, or when there is no explosive, the grid gets Nothing.
        If myu.ActiveProject.LoadingParameters IsNot Nothing AndAlso myu.ActiveProject.LoadingParameters.Explosive IsNot Nothing Then
            oExpl = myu.ActiveProject.LoadingParameters.Explosive
        End If
        ore = New DBAdmin.MainForm(myu, myu.ActiveRepository, DBAdmin.MainForm.GridToDisplay.Explosive, oExpl)
        AddHandler ore.FormClosed, AddressOf Me.PopulateRockComboBoxes
        ShowChildForm(ore)
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only if wired elsewhere. It always passes
    ''' Nothing as the current item.
    ''' </summary>
    Private Sub SupplierDataManagementButton_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Dim Supplier As DBAdmin.MainForm
        'Should open form with no details ? 
        Supplier = New DBAdmin.MainForm(myu, myu.ActiveRepository, DBAdmin.MainForm.GridToDisplay.Supplier, Nothing)
        AddHandler Supplier.FormClosed, AddressOf Me.PopulateRockComboBoxes
        ShowChildForm(Supplier)
    End Sub

    Private Sub PrimerDatamanagementButton_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles PrimerDatamanagementButton.Click
        Dim Primer As UUBase.Common.Core.Primer
        Dim Primertype As DBAdmin.MainForm
        Primer = Nothing
        If myu.ActiveProject.PrimingParameters IsNot Nothing AndAlso myu.ActiveProject.PrimingParameters.Primer IsNot Nothing Then
            Primer = myu.ActiveProject.PrimingParameters.Primer
        End If
        Primertype = New DBAdmin.MainForm(myu, myu.ActiveRepository, DBAdmin.MainForm.GridToDisplay.primer, Primer)
        AddHandler Primertype.FormClosed, AddressOf Me.PopulateRockComboBoxes
        ShowChildForm(Primertype)
    End Sub

    Private Sub DetonatorDatamanagementButton_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles DetonatorDatamanagementButton.Click
        Dim DetonatorType As DBAdmin.MainForm
        Dim Detonator As UUBase.Common.Core.Detonator
        Detonator = Nothing
        ' The nested Ifs act like an AndAlso chain. If either PrimingParameters or Detonator is
        ' missing, the grid receives Nothing.
        If myu.ActiveProject.PrimingParameters IsNot Nothing Then
            If myu.ActiveProject.PrimingParameters.Detonator IsNot Nothing Then
                Detonator = myu.ActiveProject.PrimingParameters.Detonator
            End If
        End If
        DetonatorType = New DBAdmin.MainForm(myu, myu.ActiveRepository, DBAdmin.MainForm.GridToDisplay.detonator, Detonator)
        AddHandler DetonatorType.FormClosed, AddressOf Me.PopulateRockComboBoxes
        ShowChildForm(DetonatorType)
    End Sub

    Private Sub DrillRigDataManagementButton_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles DrillRigDataManagementButton.Click
        Dim DrillRigType As DBAdmin.MainForm
        Dim Drill As UUBase.Common.Core.DrillRig
        Drill = Nothing
        ' Both the scenario and its ring set must exist before Drill is read. Otherwise the
        ' drill-rig grid opens with Nothing.
        If myu.ActiveProject.ActiveScenario IsNot Nothing AndAlso myu.ActiveProject.ActiveScenario.ActiveRingSet IsNot Nothing Then
            If myu.ActiveProject.ActiveScenario.ActiveRingSet.Drill IsNot Nothing Then
                ' Unlike the other handlers, this one passes the result of Clone() instead of the
                ' ring set's own Drill reference.
                Drill = myu.ActiveProject.ActiveScenario.ActiveRingSet.Drill.Clone()
            End If
        End If

        DrillRigType = New DBAdmin.MainForm(myu, myu.ActiveRepository, DBAdmin.MainForm.GridToDisplay.drill_rig, Drill)
        AddHandler DrillRigType.FormClosed, AddressOf Me.PopulateRockComboBoxes
        ShowChildForm(DrillRigType)
    End Sub

#End Region

#End Region

#Region "Populates the Tool Ribbon Bar combo boxes"

    ''' <summary>
    ''' This method has no parameters yet is attached to FormClosed, which VB's relaxed delegate
    ''' conversion allows. It reads Ore and HostRock from the active project at close time, so it
    ''' reflects whatever those are after editing.
    ''' </summary>
    Private Sub PopulateRockComboBoxes()
        ' Each manager is checked on its own; myOreComboProvider is filled from the ore and myHostRockComboProvider from the host
        ' rock.
        If myOreComboProvider IsNot Nothing Then
            myOreComboProvider.PopulateActiveComboBox(myu.ActiveProject.Ore)
        End If
        If myHostRockComboProvider IsNot Nothing Then
            myHostRockComboProvider.PopulateActiveComboBox(myu.ActiveProject.HostRock)
        End If
    End Sub

#End Region


    ''' <summary>
    ''' The break calculator dock is built from myu alone and shown like the other child forms, with
    ''' no close hook.
    ''' </summary>
    Private Sub BreakCalcMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_break_workbook.Click
        Dim mDockContainerItem As New DesignerBreakCalculatorDock(myu)
        ShowChildForm(mDockContainerItem)
    End Sub

End Class
