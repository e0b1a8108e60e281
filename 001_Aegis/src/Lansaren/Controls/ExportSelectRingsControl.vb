' A user control where the user picks rings for export, a Lansaren site and a report, and writes
' those choices into a LansarenUploadController. SetController must run before anything else: it
' stores the controller and its rings sub-controller, fills the ring tree, hooks RingsSelected and
' loads the report list. Tree check changes go to the rings controller, and its RingsSelected
' event sets the three-state select-all checkbox. Controller property changes rebuild the site
' list, reload reports or move the site selection. Site and report picks flow back into the
' controller's LansarenSiteId and SelectedReport.
Imports Aegis.Lansaren.Controllers
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports Lansaren.Api
Imports Lansaren.Api.Services
Imports Lansaren.Data.Entities
Imports Lansaren.Data.Reports

Namespace Lansaren.Controls
Public Class ExportSelectRingsControl

    Private Sub DisplayRingsTree_CellCheckChanged(ByVal sender As Object, ByVal e As DevComponents.AdvTree.AdvTreeCellEventArgs) Handles DisplayRingsTree.CellCheckChanged

        ' The tree can raise check events before SetController has run, so they are ignored until
        ' a controller is attached.
        If _controller Is Nothing Then
            Return
        End If

        _SelectRingsController.UpdateSelectedRings(DisplayRingsTree.GetSelectedRings)

    End Sub

    Private WithEvents _controller As LansarenUploadController

    Private _SelectRingsController As ExportSelectRingsController

    ''' <summary>
    ''' Set this to the controller so we have access to be able to set
    ''' </summary>
    ''' <param name="value"></param>
    ''' <remarks></remarks>
    Friend Sub SetController(value As LansarenUploadController)

        _controller = value

        ' Reading value.SelectRingsController throws NullReferenceException if value is Nothing,
        ' so callers must pass a controller.
        _SelectRingsController = value.SelectRingsController

        If _SelectRingsController IsNot Nothing Then

            DisplayRingsTree.UpdateTree(_SelectRingsController.RingSet.GetRings())

            AddHandler _controller.SelectRingsController.RingsSelected, AddressOf _SelectRingsController_RingsSelected

        End If

        ' Reports load even when there is no rings controller, because they depend only on
        ' _controller.Reports.
        LoadReports()

    End Sub

    Private Sub _SelectRingsController_RingsSelected(sender As Object, e As EventArgs)

        ' Example: with 5 rings, 2 selected gives Indeterminate, all 5 gives Checked, and none
        ' falls to the branch below and gives Unchecked.
        If _SelectRingsController.SelectedRings.Count <> 0 Then

            If _SelectRingsController.RingSet.GetRings().Count <> _SelectRingsController.SelectedRings().Count Then

                SelectAllCheckBox.CheckState = CheckState.Indeterminate

            Else

                SelectAllCheckBox.CheckState = CheckState.Checked

            End If

        End If

        If _SelectRingsController.SelectedRings.Count = 0 Then

            SelectAllCheckBox.CheckState = CheckState.Unchecked

            Return

        End If

    End Sub

    Private Sub ReportComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ReportComboBox.SelectedIndexChanged

        ' Index 0 is None, so picking it clears SelectedReport.
        If ReportComboBox.SelectedIndex > 0 Then

            ' The Tag is the Report object that LoadReports stored on each item after the None
            ' entry.
            _controller.SelectedReport = DirectCast(DirectCast(ReportComboBox.SelectedItem, ComboBoxItem).Tag, Report)

        Else

            _controller.SelectedReport = Nothing

        End If

    End Sub

    Private Sub SelectAllCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles SelectAllCheckBox.CheckedChanged

        ' Both handlers are detached so the node changes made below cannot re-enter this handler
        ' or RingsSelected while the new state is applied. They are reattached at the end.
        RemoveHandler SelectAllCheckBox.CheckedChanged, AddressOf SelectAllCheckBox_CheckedChanged
        RemoveHandler _controller.SelectRingsController.RingsSelected, AddressOf _SelectRingsController_RingsSelected

        Select Case SelectAllCheckBox.CheckState
            ' Indeterminate is only set from RingsSelected to show a partial selection, so the
            ' tree is left untouched.
            Case CheckState.Indeterminate
            Case CheckState.Checked
                DisplayRingsTree.SelectAllNodes()
                SelectAllCheckBox.Text = "Unselect All rings"
            Case CheckState.Unchecked
                DisplayRingsTree.UnselectAllNodes()
                SelectAllCheckBox.Text = "Select All rings"
        End Select

        AddHandler SelectAllCheckBox.CheckedChanged, AddressOf SelectAllCheckBox_CheckedChanged
        AddHandler _controller.SelectRingsController.RingsSelected, AddressOf _SelectRingsController_RingsSelected

    End Sub

    Private Sub _controller_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Handles _controller.PropertyChanged


        If e.PropertyName = "Sites" Then

            ' The list is rebuilt as None, then one item per site, then Refresh when signed in.
            ' The site selection handler relies on this layout and matches items by their text.
            SiteCombobox.Items.Clear()

            SiteCombobox.Items.Add(New ComboBoxItem With {.Text = My.Resources.UI_Strings.str_None})

            Dim siteCount As Integer = 0

            For Each sitip In _controller.Sites

                siteCount += 1

                Dim cbi = New ComboBoxItem With {.Text = sitip.Name, .Tag = sitip}

                SiteCombobox.Items.Add(cbi)

                ' The item whose site matches the controller's current LansarenSiteId is
                ' preselected.
                If sitip.Id = _controller.LansarenSiteId Then

                    SiteCombobox.SelectedItem = cbi

                End If

            Next


            If LansarenService.AuthenticationService.IsAuthenticated Then

                SiteCombobox.Items.Add(New ComboBoxItem With {.Text = My.Resources.UI_Strings.str_Refresh_Sites})

            End If

            ' Only the site items are counted, so the panel shows when the list holds just None
            ' and possibly Refresh.
            NoSitesAvailablePanel.Visible = siteCount = 0


            ' If no site matched, None at index 0 is selected, which raises the selection handler
            ' and sets LansarenSiteId to 0.
            If SiteCombobox.SelectedIndex < 0 Then
                SiteCombobox.SelectedIndex = 0
            End If

        End If

        If e.PropertyName = "LansarenSiteId" Then

            LoadReports()

        End If


        If e.PropertyName = "NewLansarenSiteId" Then

            ' Set the current site. 
            For Each cbi As ComboBoxItem In SiteCombobox.Items
                ' The None and Refresh items have no Site in their Tag, so TryCast returns Nothing
                ' and they are skipped.
                Dim si As Site = TryCast(cbi.Tag, Site)
                If si IsNot Nothing AndAlso si.Id = _controller.LansarenSiteId Then
                    ' Set the site here.
                    SiteCombobox.SelectedItem = cbi
                    Exit For
                End If
            Next

        End If


    End Sub

    Private Sub LoadReports()

        ReportComboBox.Items.Clear()

        ReportComboBox.Items.Add(New ComboBoxItem With {.Text = My.Resources.UI_Strings.str_None})

        For Each reportItem In _controller.Reports

            ' DoEvents lets queued UI messages run between items while the list fills.
            Application.DoEvents()

            ReportComboBox.Items.Add(New ComboBoxItem With {.Text = reportItem.ID, .Tag = reportItem})

        Next


        ' Selecting None resets the pick, and through the combo handler it clears SelectedReport.
        ReportComboBox.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Get any selected rings
    ''' </summary>
    ''' <returns>List of selected rings or empty collection if no selection.</returns>
    ''' <remarks></remarks>
    Public Function GetSelectedRings() As ICollection(Of RingEntity)

        Return DisplayRingsTree.GetSelectedRings

    End Function

    Private Async Sub _controller_AuthenticationEvent(status As LoginStatus) Handles _controller.AuthenticationEvent

        If status = LoginStatus.Authenticated Then

            ' On sign-in the site list is fetched again. The combo is rebuilt when the controller
            ' reports a change to Sites.
            Await _controller.RetrieveSites()

        End If

    End Sub

    Private Async Sub SiteCombobox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SiteCombobox.SelectedIndexChanged

        ' SelectedIndex is -1 while the items are being cleared during a rebuild, so that case is
        ' ignored.
        If SiteCombobox.SelectedIndex >= 0 Then

            Dim selectedComboBoxItem As ComboBoxItem = DirectCast(SiteCombobox.SelectedItem, ComboBoxItem)

            ' See if we are refreshing available sites and handle
            If selectedComboBoxItem.Text = My.Resources.UI_Strings.str_Refresh_Sites Then

                Await _controller.RetrieveSites()

                Return

            End If


            ' When 'None' is selected, set Lansaren site id to 0
            If selectedComboBoxItem.Text = My.Resources.UI_Strings.str_None Then

                _controller.LansarenSiteId = 0

                Return

            End If

            If selectedComboBoxItem.Text <> My.Resources.UI_Strings.str_None Then

                ' Any item other than None and Refresh was built with a Site in its Tag, so the
                ' cast holds.
                _controller.LansarenSiteId = DirectCast(selectedComboBoxItem.Tag, Site).Id

            End If

        End If

    End Sub

End Class
End Namespace
