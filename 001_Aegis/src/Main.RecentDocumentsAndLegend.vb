' Part of the main ribbon form that rebuilds the backstage recent-projects list and keeps the
' legend and block-model selections in step with their combo boxes, settings and PropertyChanged
' notifications. The recent list is rebuilt from ProjectHeaders, reusing one header item and
' sizing the container to the widest entry. The legend, block-model and value-index setters ignore
' repeated values, update the toolbar and then raise PropertyChanged. The licence handlers run in
' form order: events are subscribed and monitoring starts on load, read-only sessions check the
' licence in once shown, and closing and closed release it.
Imports System.ComponentModel
Imports System.IO
Imports System.ServiceModel
Imports Aegis.IsoForms
Imports Aegis.UIEntities
Imports Aegis.Licensing
Imports Aegis.Licensing.Attributes
Imports Aegis.Licensing.Extensions
Imports Aegis.Licensing.Managers
Imports Aegis.Licensing.Reporting
Imports Aegis.OptionPanels
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Charts
Imports DevComponents.Editors
Imports calmeZo.Licensing.Common
Imports calmeZo.UI.Controls.Dialogs
Imports UU_CAD
Imports UU_IO
Imports CalteNor
Imports UUBase.Common.Core

Partial Public Class Main
    Inherits Office2007RibbonForm
    Implements IParentForm
    Implements INotifyPropertyChanged

#Region "Private Fields"
#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Adds the disabled suffix to a tooltip only when both the flag and the button say disabled;
    ''' the Contains check stops the suffix being added twice when the same tooltip text is passed
    ''' in again.
    ''' </summary>
    Private Function ActiveButtonTooltip(theDefault As String, isEnabled As Boolean, Button As ButtonItem) As String
        If Not isEnabled AndAlso theDefault IsNot Nothing AndAlso Not String.IsNullOrEmpty(theDefault) AndAlso Not theDefault.Contains($"({My.Resources.UI_Strings.str_Disabled})") AndAlso Button IsNot Nothing AndAlso Not Button.Enabled Then
            Return String.Format("{0} ({1})", theDefault, My.Resources.UI_Strings.str_Disabled)
        Else
            Return theDefault
        End If
    End Function


    ''' <summary>
    ''' Unlike ActiveButtonTooltip, this replaces the text with the required-licence message rather
    ''' than appending to it; the Contains check skips text that already carries that message.
    ''' </summary>
    Private Function DisabledButtonTooltip(theDefault As String, wrongLicense As String, premiumOnly As Boolean, Button As ButtonItem) As String
        If premiumOnly AndAlso Button IsNot Nothing AndAlso Not Button.Enabled AndAlso wrongLicense IsNot Nothing AndAlso Not wrongLicense.Contains(My.Resources.UI_Strings.str_RequiredLicenseCouldNotBeFoundThisOptionHasBeenDisabled) Then
            Return String.Format(My.Resources.UI_Strings.str_RequiredLicenseCouldNotBeFoundThisOptionHasBeenDisabled)
        Else
            Return wrongLicense
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the recent-project list from ProjectHeaders and widens the container to fit the
    ''' longest entry text.
    ''' </summary>
    Private Sub UpdateRecentDocuments()

        Dim [myBase] As BaseItem

        ' Every item except the header has its Click handler detached and is disposed before the
        ' list is cleared, so the rebuilt buttons are the only ones wired to RecentProjectClicked.
        For Each [myBase] In RecentDocumentsContainer.SubItems
            If [myBase].Name Is (RecentDocumentHeader.Name) Then
                Continue For
            End If

            RemoveHandler [myBase].Click, AddressOf RecentProjectClicked
            [myBase].Dispose()
        Next

        RecentDocumentsContainer.SubItems.Clear()

        ' The header object is kept and re-added as the first entry, with its text reset from the
        ' resources.
        RecentDocumentHeader.Text = My.Resources.UI_Strings.str_Recent_Projects

        RecentDocumentsContainer.SubItems.Add(RecentDocumentHeader)
        Dim ItemMax As Integer = 0

        ' The form's Graphics is used only to measure the text width and is disposed when the
        ' Using block ends.
        Using g As Graphics = CreateGraphics()

            Dim iw As Integer

            Dim RecentProjectButton As ButtonItem
            Dim TheText As String

            Dim f As Font = Ribbon1.Font

            For Each d As ProjectHeader In ProjectHeaders

                ' Full project path is the header's folder plus Id plus the project extension,
                ' e.g. folder "C:\Pits" and Id "North" give "C:\Pits\North" followed by the
                ' extension.
                Dim theLocation = IO.Path.Combine(d.Location, d.Id & ProjectConstants.ProjectFileExtension)

                TheText = String.Format("{0} ({1})", d.Id, d.LastModifiedDate.ToShortDateString())
                RecentProjectButton = New ButtonItem
                RecentProjectButton.Text = TheText


                ' Width is measured with the ribbon font, not the button's own font, and truncated
                ' by CInt.
                Dim stringSize = g.MeasureString(RecentProjectButton.Text, f)

                iw = CInt(stringSize.Width)
                If iw > ItemMax Then
                    ItemMax = iw
                End If

                ' The full path goes into both Tooltip and Tag, so the visible text can stay short
                ' as "Id (date)".
                RecentProjectButton.Tooltip = theLocation
                RecentProjectButton.Tag = theLocation
                AddHandler RecentProjectButton.Click, AddressOf RecentProjectClicked
                RecentDocumentsContainer.SubItems.Add(RecentProjectButton)
            Next
            ' Only the width is raised to the widest measured text; the existing minimum height is
            ' kept.
            RecentDocumentsContainer.MinimumSize = New Size(ItemMax, RecentDocumentsContainer.MinimumSize.Height)
        End Using


    End Sub
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Setting the active legend selects or adds its combo entry, hides the grade field, registers
    ''' the legend in settings by Id and shows the clear button.
    ''' </summary>
    Public Property ActiveLegend As Legend
        Get
            Return _activeLegend
        End Get

        Set(value As Legend)

            ' Reference check: the same instance changes nothing and raises no event, but a
            ' different instance with the same Id goes through the full update.
            If _activeLegend Is value Then
                Return
            End If

            _activeLegend = value

            If _activeLegend Is Nothing Then
                legendComboBox.SelectedItem = Nothing
                ClearSelectedLegendButton.Visible = False
            Else
                Dim ci As ComboItem = Nothing
                ' Reuses an existing untagged combo item whose text equals the legend Id; items
                ' with a Tag never match, so a new plain item is added instead.
                For Each o As Object In legendComboBox.Items
                    Dim existing As ComboItem = TryCast(o, ComboItem)
                    If existing IsNot Nothing AndAlso existing.Tag Is Nothing AndAlso existing.Text = _activeLegend.Id Then
                        ci = existing
                        Exit For
                    End If
                Next

                If ci Is Nothing Then
                    ci = New ComboItem(_activeLegend.Id)
                    legendComboBox.Items.Add(ci)
                End If
                legendComboBox.SelectedItem = ci

                ' Choosing any legend turns off the grade-field display of the block model.
                ShowBlockModelAsGradeField = False

                Dim found As Boolean = False

                ' The legend is added to settings only if no stored legend has the same Id;
                ' nothing is stored when the settings list is Nothing.
                If Not _settings.Legends Is Nothing Then
                    For Each l As Legend In _settings.Legends

                        If l.Id = _activeLegend.Id Then
                            found = True
                            Exit For
                        End If
                    Next
                    If Not found Then

                        _settings.Legends.Add(_activeLegend)
                    End If

                End If

                ClearSelectedLegendButton.Visible = True
            End If

            ' Raised for both a cleared and a newly set legend.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(ActiveLegend)))
        End Set
    End Property
    ''' <summary>
    ''' Rebuilds the value combo from the block model's descriptions, tagging each item with its
    ''' position so the index can be read back.
    ''' </summary>
    Private Sub UpdateBlockModelValues()
        blockModelValueCOmboBox.Items.Clear()
        If _blockModel Is Nothing Then
            Return
        End If
        For i As Integer = 0 To _blockModel.ValueDescriptions.Count() - 1
            Dim description As String = _blockModel.ValueDescriptions(i)
            Dim item As New ComboItem(description) With {.Tag = i}
            blockModelValueCOmboBox.Items.Add(item)
            ' Selects the entry matching the current index; an index outside the list leaves
            ' nothing selected.
            If i = _blockModelValueIndex Then
                blockModelValueCOmboBox.SelectedItem = item
            End If
        Next
    End Sub
    Public Property BlockModelValueIndex As Integer
        Get
            Return _blockModelValueIndex
        End Get
        Set(value As Integer)
            ' Equal index returns early, so no selection change and no event.
            If _blockModelValueIndex = value Then
                Return
            End If
            _blockModelValueIndex = value
            Dim cmbItem As ComboItem
            ' Items come from UpdateBlockModelValues, so each Tag holds an Integer index that
            ' DirectCast can unbox.
            For Each cmbItem In blockModelValueCOmboBox.Items
                If DirectCast(cmbItem.Tag, Integer) = _blockModelValueIndex Then
                    blockModelValueCOmboBox.SelectedItem = cmbItem
                End If
            Next
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(BlockModelValueIndex)))
        End Set
    End Property
    ''' <summary>
    ''' Copies the chosen item's index into the active project's display parameters; nothing is
    ''' written when those parameters or the selection are missing.
    ''' </summary>
    Private Sub DisplayBlockModelValue(s As Object, e As EventArgs) Handles blockModelValueCOmboBox.SelectedIndexChanged
        If _settings.ActiveProject.BlockModelDisplayParameters Is Nothing OrElse blockModelValueCOmboBox.SelectedItem Is Nothing Then
            Return
        End If

        Dim valueIndex As Integer = DirectCast(DirectCast(blockModelValueCOmboBox.SelectedItem, ComboItem).Tag, Integer)

        _settings.ActiveProject.BlockModelDisplayParameters.BlockModelField = valueIndex
    End Sub


    Public Property BlockModel As BlockModel

        Get
            Return _blockModel
        End Get
        Set(value As BlockModel)

            ' Same-instance assignment is ignored; otherwise the toolbar state, value list and
            ' event all follow.
            If _blockModel Is value Then
                Return
            End If
            _blockModel = value

            ' All five block-model controls are switched on when a block model is set and off when
            ' it is Nothing; the third argument is True only for the combo box, opacity slider and
            ' wireframe button.
            Dim items() As BaseItem = {bmFieldLabel, blockModelValueCOmboBox, wireframeBlockModelButton, blockModelOpacitySlider, showGradeFieldButton}

            For Each item In items
                SetToolbarButtonState(item, _blockModel IsNot Nothing, item Is blockModelValueCOmboBox OrElse blockModelOpacitySlider Is item OrElse wireframeBlockModelButton Is item)
            Next

            UpdateBlockModelValues()
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(BlockModel)))
        End Set
    End Property
    ''' <summary>
    ''' Opens the advanced isosurface form only when settings, project, scenario and blast all
    ''' exist; otherwise it returns silently.
    ''' </summary>
    Sub ShowAdvancedIsoSurfaceTool()
        If _settings Is Nothing Then
            Return
        End If
        If _settings.ActiveProject Is Nothing OrElse _settings.ActiveProject.ActiveScenario Is Nothing OrElse _settings.ActiveProject.ActiveScenario.ActiveBlast Is Nothing Then
            Return
        End If
        ShowChildForm(New AdvancedIsosurfaceForm(_settings, _settings.ActiveProject.ActiveScenario.ActiveBlast, CadViewport))
    End Sub

#End Region
    Private Sub CreateBlastButtonClicked(s As Object, e As EventArgs) Handles ButtonItem3.Click
        ShowChildForm(New CreateBlastForm2(_settings))
    End Sub
    Private Sub ProjectListChanged()
        UpdateRecentDocuments()
    End Sub
    ''' <summary>
    ''' If applying the chosen layout throws, the view combo box is reinitialised and the error goes
    ''' no further.
    ''' </summary>
    Private Sub CustomViewProviderSelected(o As Object, ee As CustomViewProvider2.CustomViewProviderManagerEvent2)

        CustomViewDeleteButton.Enabled = True
        Try

            DotNetBarManager1.LayoutDefinition = ee.Item
        Catch ex As Exception
            InitializeViewCombobox()
        End Try

    End Sub

    ''' <summary>
    ''' Licensing is readied before the read-only check-in; CheckInHandler is Async Sub, so this
    ''' method does not wait for it.
    ''' </summary>
    Private Sub FormShown()
        Logger.Debug("working on initialising licensing")
        ApplicationIsReady()
        Logger.Debug("checking in licensed features")
        CheckInHandler(_settings.ReadOnlyMode)
        Logger.Debug("started request monitoring thread")
    End Sub

    ''' <summary>
    ''' Both renewal-failure events share the revoked handler, and monitoring starts only after
    ''' every handler is attached.
    ''' </summary>
    Private Sub MainFormLoad()
        Logger.Debug("subscribing to license event handlers")
        AddHandler AegisLicenseManager.ClientServerLicenseManager.LicenseRenewFailed, AddressOf AegisLicensingManager_LicenseRevoked
        AddHandler AegisLicenseManager.ClientServerLicenseManager.CheckInComplete, AddressOf OnCheckInComplete
        AddHandler AegisLicenseManager.ClientServerLicenseManager.AutomaticLicenseRenewFailed, AddressOf AegisLicensingManager_LicenseRevoked
        AddHandler AegisLicenseManager.ClientServerLicenseManager.LicenseExpiryWarningEvent, AddressOf OnLicenseExpiryWarning
        AddHandler AegisLicenseManager.ClientServerLicenseManager.CheckInFailed, AddressOf AegisLicensingManager_StartReservationRenewalFailed
        Logger.Debug("completed subscribing to license event handlers")
        AegisLicenseManager.ClientServerLicenseManager.StartMonitoringLicenses()
        Logger.Debug("")
    End Sub
    Private Sub MainFormClosing()
        Logger.Debug("checking out licensed features using cloud services")
        AegisLicenseManager.ApplicationClosing()
        Logger.Debug("unsubscribing license event handlers")
    End Sub
    Private Sub MainFormLoad1()

        Logger.Debug("")

        ' The null-conditional chain leaves this Nothing when settings or licence are missing, so
        ' the unlock step is skipped.
        Dim designerLicense As UUBase.Licensing.Entities.AegisLicense.DesignerOptions

        designerLicense = _settings?.License?.CurrentDesignerLicense

        If designerLicense IsNot Nothing AndAlso _settings.License.CurrentDesignerLicense.Basic Then
            ConfigAndUnlockLicensedApplicationAsync()
        End If

        Logger.Debug("")
        ' Menus, backstage and view combo are initialised before the default dock layout is
        ' applied.
        InitialiseMainForm()
        Logger.Debug("")
        ApplyDefaultDockManagerLayout()

    End Sub

    ''' <summary>
    ''' Returns success at once; CheckUserOut is Async Sub, so the result does not reflect whether
    ''' the check-in finished.
    ''' </summary>
    Private Function CheckOutActionRequested() As CustomActionResult
        Logger.Debug("")
        CheckUserOut()
        Return New CustomActionResult(True)
    End Function

    Private Sub LicenseActionRequested()
        Logger.Debug("")
        CompleteLicenseManagerSetup(True, True)
    End Sub

    Private Sub RefreshLicenseDisplay()
        RefreshLicenseState()
    End Sub


    ''' <summary>
    ''' Runs after the closing step has already called ApplicationClosing on the licence manager.
    ''' </summary>
    Private Sub MainFormClosed()
        AegisLicenseManager.ClientServerLicenseManager.DisposeResources()
    End Sub


    ''' <summary>In read-only mode the licence is checked in (given back); otherwise nothing is done.</summary>
    Private Async Sub CheckInHandler(readOnlyMode As Boolean)
        ' Because this is Async Sub, the caller continues before the check-in completes.
        If readOnlyMode Then Await AegisLicenseManager.ClientServerLicenseManager.CheckInAegisLicense(True)
    End Sub

    Private Sub InitialiseMainForm()
        InitializeMenus()
        InitializeBackstageView()
        InitializeViewCombobox()
    End Sub

    ''' <summary>The user checks out: the licence is checked in (given back).</summary>
    Private Async Sub CheckUserOut()
        ' Same check-in call as the read-only path, but made whatever the mode.
        Await AegisLicenseManager.ClientServerLicenseManager.CheckInAegisLicense(True)
    End Sub

End Class
