' Keeps a list of named parameter templates for the ring set creation window, writes that list to
' a JSON file and reads it back, and pours a chosen template into the window's four parameter
' editors. Saving copies the current editors into a DataSaveClass through GetDataSaveObject,
' appends it to the shared _cachedRingsetParameters2 list and serializes the whole list. Loading
' deserializes the list and hands it to RestoreParametersButton for display. Restoring moves the
' template to the end of the list, swaps in rebuilt parameter objects with the editors'
' PropertyChanged handlers detached, syncs the coupling, drill direction and rig selections, and
' then restarts ring set definition.
Imports System.ComponentModel
Imports Aegis.Serialization
Imports Aegis.Common
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.Serialization
Imports UUBase.Extensions
Imports calmeZo.UI.Controls.Dialogs

Partial Public Class CreateRingSet5
    Inherits ChildFormSuperClass

#Region "Fields"

    ''' <summary>
    ''' Reference line given to the restored stope layout parameters; after a restore, whether it is
    ''' set also decides _previouslyRingsetBeingCreated.
    ''' </summary>
    Private _MMPL As AegisPath
    ''' <summary>
    ''' Set at the end of each restore to whether _MMPL is present.
    ''' </summary>
    Private _previouslyRingsetBeingCreated As Boolean
    Private _form As Object

    Private _ringSetCollection As RingSet
    ''' <summary>
    ''' Template list shared by save, load, restore and manage; it stays Nothing until a load runs
    ''' or a save or manage click creates it.
    ''' </summary>
    Private _cachedRingSetParameters2 As CachedRingsetParameters2


#End Region

#Region "Property"

    ''' <summary>
    ''' Copies the four editors' current parameter objects and the drill direction angles into a new
    ''' template called name, stamped with the active project's creator and the current UTC time.
    ''' </summary>
    Public Function GetDataSaveObject(name As String) As DataSaveClass
        Return New DataSaveClass(Me.ChargesParametersControl.LoadingParameters,
                                 Me.HolesParametersControl.DrillingParameters,
                                 Me.AddRingParametersControl.StopeLayoutParameters,
                                 Me.PrimersAndDetonatorsControl.PrimingParameters, _DrillDirection_StartAngle,
                                 _DrillDirection_EndAngle, name, _global.ActiveProject.Header.CreatedBy, Date.UtcNow)
    End Function
#End Region

#Region "Cache Parameters Methods"

    'Cached parameters for holding template parameters
    Private Sub SaveCachedRingSetParameters2()

        ' A list that exists but is empty is still written, so deleting every template in the
        ' manage form empties the file.
        If _cachedRingsetParameters2 IsNot Nothing AndAlso _cachedRingsetParameters2.RingSetParameters IsNot Nothing Then
            Dim ringconfigFile = ProjectConstants.CreateRingSetParametersFileName2

            If Not String.IsNullOrEmpty(ringconfigFile) Then
                Try
                    ' LoadCacheRingsetParameters2 reads with the same settings, so the writer and
                    ' the reader agree on the file's shape.
                    Dim newJsonSettings = SerializationBinder.SerializationSettings()
                    JSONHelper.SerializeToFile(Of CachedRingsetParameters2)(_cachedRingsetParameters2, ringconfigFile, newJsonSettings)
                Catch ex As Exception When TypeOf ex Is Newtonsoft.Json.JsonSerializationException OrElse TypeOf ex Is Newtonsoft.Json.JsonWriterException
                    ' A JSON failure may leave a half-written file, so it is deleted and the next
                    ' load starts from an empty list instead of failing again.
                    MessageBox.Show(My.Resources.UI_Strings.str_Unfortunately_we_were_unable_to_save)
                    My.Computer.FileSystem.DeleteFile(ringconfigFile)
                    Exit Sub
                Catch ex As Exception
                    ' Any other failure, such as the file being locked, leaves the file in place
                    ' and offers to open its folder; the button list is not refreshed.
                    CustomMessageBox.ShowOkAndOpenFileLocation(Me, My.Resources.UI_Strings.str_Cannot_Save_Ring_Set_Parameters, ex.Message, ringconfigFile)
                    Exit Sub
                End Try

                ' Runs only after a successful write, so the restore button always lists what is
                ' on disk.
                If _cachedRingsetParameters2 IsNot Nothing AndAlso _cachedRingsetParameters2.RingSetParameters IsNot Nothing Then
                    RestoreParametersButton.Repopulate(_cachedRingsetParameters2.RingSetParameters)
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Fills _cachedRingsetParameters2 from the file. A missing file gives a fresh empty list. A
    ''' failed read keeps whatever list was already held.
    ''' </summary>
    Private Sub LoadCacheRingsetParameters2()
        Dim ringsettempFile = ProjectConstants.CreateRingSetParametersFileName2
        If Not String.IsNullOrEmpty(ringsettempFile) Then
            If Not IO.File.Exists(ringsettempFile) Then
                _cachedRingsetParameters2 = New CachedRingsetParameters2()
                Exit Sub
            Else
                Dim cachedObject As New CachedRingsetParameters2()
                Try
                    Dim newJsonSettings = SerializationBinder.SerializationSettings()
                    cachedObject = JSONHelper.DeserializeFromFile(Of CachedRingsetParameters2)(ringsettempFile, newJsonSettings)
                    _cachedRingsetParameters2 = cachedObject
                Catch ex As IO.FileNotFoundException
                    MessageBox.Show(My.Resources.UI_Strings.str_The_selected_template_cannot_be_found)
                    Exit Sub
                Catch ex As Exception When TypeOf ex Is Newtonsoft.Json.JsonReaderException OrElse TypeOf ex Is Newtonsoft.Json.JsonSerializationException
                    ' With no _global the error report is raised without a project.
                    Dim parent As Project = Nothing
                    If _global IsNot Nothing Then
                        parent = _global.ActiveProject
                    End If
                    Dim handler As New ExceptionHandler(ex, parent, Me)
                    handler.FilesToAttach = New List(Of String)({ringsettempFile})
                    Dim dialog As New ExceptionViewer(handler)
                    Using dialog
                        dialog.ShowDialog(Me)
                    End Using
                    ' The broken file is deleted only after the dialog closes, while the handler
                    ' still lists it as an attachment; the next load then finds no file and starts
                    ' empty.
                    My.Computer.FileSystem.DeleteFile(ringsettempFile)
                    Exit Sub
                End Try
            End If

            ' For an Integer, Nothing converts to 0, so an empty list does not repopulate the
            ' button.
            If _cachedRingsetParameters2 IsNot Nothing AndAlso _cachedRingsetParameters2.RingSetParameters IsNot Nothing AndAlso _cachedRingsetParameters2.RingSetParameters.Count <> Nothing Then
                RestoreParametersButton.Repopulate(_cachedRingsetParameters2.RingSetParameters)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Templates of any type other than DataSaveClass are ignored without a message.
    ''' </summary>
    Private Sub RestoreRingsetParameters(data As IRestorableDataTransferObject)

        If data.GetType() <> GetType(DataSaveClass) Then
            Exit Sub
        End If

        ' The handlers come off the objects that are about to be replaced and go back on the new
        ' ones at the end, so the setters below do not fire Parameters_PropertyChanged part-way
        ' through the swap.
        RemoveHandler HolesParametersControl.DrillingParameters.PropertyChanged, AddressOf Parameters_PropertyChanged
        RemoveHandler PrimersAndDetonatorsControl.PrimingParameters.PropertyChanged, AddressOf Parameters_PropertyChanged
        RemoveHandler ChargesParametersControl.LoadingParameters.PropertyChanged, AddressOf Parameters_PropertyChanged
        RemoveHandler AddRingParametersControl.StopeLayoutParameters.PropertyChanged, AddressOf Parameters_PropertyChanged
        If _cachedRingsetParameters2 IsNot Nothing Then
            ' Removing and re-adding moves the used template to the end of the list, which is then
            ' written straight away. For example, restoring the first of [A, B, C] gives [B, C,
            ' A].
            If _cachedRingsetParameters2 IsNot Nothing AndAlso _cachedRingsetParameters2.RingSetParameters IsNot Nothing AndAlso _cachedRingsetParameters2.RingSetParameters.Count > 0 AndAlso _cachedRingsetParameters2.RingSetParameters.Contains(data) Then
                _cachedRingsetParameters2.RingSetParameters.Remove(data)
                _cachedRingsetParameters2.RingSetParameters.Add(data)
                SaveCachedRingSetParameters2()
            End If
        End If

        ' The type check at the top makes this cast succeed.
        Dim newDataSaveObject = DirectCast(data, DataSaveClass)
        Dim stopeParameters As StopeMetaLayoutParameter = LoadfromSaveObject(newDataSaveObject)

        AddRingParametersControl.StopeLayoutParameters = stopeParameters.StopeLayoutParameters
        ' The reference line and both azimuths are applied after the assignment, onto the new
        ' layout object itself.
        AddRingParametersControl.StopeLayoutParameters.SetReferenceLineFromLoad(_MMPL)
        AddRingParametersControl.StopeLayoutParameters.StartAzimuth = newDataSaveObject.StopeLayoutParameter.StartAzimuth
        AddRingParametersControl.StopeLayoutParameters.EndAzimuth = newDataSaveObject.StopeLayoutParameter.EndAzimuth
        HolesParametersControl.DrillingParameters = stopeParameters.DrillingParameters
        ChargesParametersControl.LoadingParameters = stopeParameters.LoadingParameters

        PrimersAndDetonatorsControl.PrimingParameters = stopeParameters.PrimingParameters
        ' The rig comes from the restored layout; when it is Nothing the rig combobox is cleared
        ' after GlobalParameterSetter runs.
        HolesParametersControl.Drill = AddRingParametersControl.StopeLayoutParameters.DrillRig
        _drill = HolesParametersControl.Drill
        GlobalParameterSetter()
        If _drill Is Nothing Then
            RingSetParametersControl.DrillRigCombobox.SelectedItem = Nothing
        End If

        AddHandler HolesParametersControl.DrillingParameters.PropertyChanged, AddressOf Parameters_PropertyChanged
        AddHandler PrimersAndDetonatorsControl.PrimingParameters.PropertyChanged, AddressOf Parameters_PropertyChanged
        AddHandler ChargesParametersControl.LoadingParameters.PropertyChanged, AddressOf Parameters_PropertyChanged
        AddHandler AddRingParametersControl.StopeLayoutParameters.PropertyChanged, AddressOf Parameters_PropertyChanged

        ' Sets coupling from the two radii. A charge radius of 0.025 with a hole radius of 0.0445
        ' selects Decoupled and pushes 0.025 to the control. Equal radii select FullyCoupled. A
        ' larger charge radius leaves the combobox as it was.
        If ChargesParametersControl.LoadingParameters.ChargeRadius < HolesParametersControl.DrillingParameters.HoleRadius Then
            ChargesParametersControl.chargeCouplingCombobox.SelectedEnumValue = Views.Controls.ChargesParametersControl.ChargeCoupling.Decoupled
            ChargesParametersControl.ChargeRadius = ChargesParametersControl.LoadingParameters.ChargeRadius
        ElseIf ChargesParametersControl.LoadingParameters.ChargeRadius = HolesParametersControl.DrillingParameters.HoleRadius Then
            ChargesParametersControl.chargeCouplingCombobox.SelectedEnumValue = Views.Controls.ChargesParametersControl.ChargeCoupling.FullyCoupled
        End If

        ' The three angle textboxes take the rig's rotation convention; with no rig they keep
        ' their current convention.
        If _drill IsNot Nothing Then
            RingSetParametersControl.DrillDirectionStartAngleTextBox.AngularConvention = _drill.RotationAngularConvention
            RingSetParametersControl.DrillDirectionEndAngleTextBox.AngularConvention = _drill.RotationAngularConvention
            RingSetParametersControl.DrillDirectionAngleTextbox.AngularConvention = _drill.RotationAngularConvention
        End If
        ' Classifies the saved angles in radians with a tolerance of 1e-5. Equal angles at 0 mean
        ' up holes and equal angles at π mean down holes; those two tests come before the general
        ' equality test. Start and end of 0.5 and 0.5 give CustomAngle, and 0.2 and 0.8 give
        ' CustomStartEndAngle.
        If newDataSaveObject.DrillEndAngle.EffectivelyEquals(newDataSaveObject.DrillStartAngle, 0.00001) AndAlso newDataSaveObject.DrillStartAngle.EffectivelyZero(0.00001) Then
            ' Up Holes case
            RingSetParametersControl.drillDirectionCombobox.SelectedEnumValue = Views.Controls.RingSetParametersControl.DrillDirection.UpHoles

        ElseIf newDataSaveObject.DrillEndAngle.EffectivelyEquals(newDataSaveObject.DrillStartAngle, 0.00001) AndAlso newDataSaveObject.DrillStartAngle.EffectivelyEquals(Math.PI, 0.00001) Then
            ' Down Holes case
            RingSetParametersControl.drillDirectionCombobox.SelectedEnumValue = Views.Controls.RingSetParametersControl.DrillDirection.DownHoles

        ElseIf newDataSaveObject.DrillEndAngle.EffectivelyEquals(newDataSaveObject.DrillStartAngle, 0.00001) Then
            RingSetParametersControl.drillDirectionCombobox.SelectedEnumValue = Views.Controls.RingSetParametersControl.DrillDirection.CustomAngle
            _DrillDirection_EndAngle = newDataSaveObject.DrillEndAngle
            _DrillDirection_StartAngle = newDataSaveObject.DrillStartAngle
        Else
            RingSetParametersControl.drillDirectionCombobox.SelectedEnumValue = Views.Controls.RingSetParametersControl.DrillDirection.CustomStartEndAngle
            _DrillDirection_EndAngle = newDataSaveObject.DrillEndAngle
            _DrillDirection_StartAngle = newDataSaveObject.DrillStartAngle
        End If

        ' The angle fields are set from the template whichever direction was chosen, including the
        ' up-hole and down-hole cases.
        _DrillDirection_StartAngle = newDataSaveObject.DrillStartAngle
        _DrillDirection_EndAngle = newDataSaveObject.DrillEndAngle
        UpdateGroupBoxes()
        _previouslyRingsetBeingCreated = _MMPL IsNot Nothing
        ' Calls the begin-definition handler directly, as if the user had asked for it, so ring
        ' definition starts from the restored parameters.
        frmCreateRingSet4_BeginRingSetDefinitionRequested(Me, EventArgs.Empty)

    End Sub
    ''' <summary>
    ''' Asks for a template name; a blank answer saves nothing. Names are not checked against
    ''' existing templates, so a repeated name adds a second entry.
    ''' </summary>
    Private Sub RestoreParametersButton_SaveButtonClicked(sender As Object, e As EventArgs) Handles RestoreParametersButton.SaveButtonClicked

        Dim inputBox As String
        inputBox = DialogFactory.InputBox(My.Resources.UI_Strings.str_Enter_Name_Create_New_Ringset, My.Resources.UI_Strings.str_Custom_Create_Ringset_Settings, My.Resources.UI_Strings.str_Settings, False)

        If Not String.IsNullOrEmpty(inputBox) Then
            If _cachedRingsetParameters2 IsNot Nothing Then
                _cachedRingsetParameters2.RingSetParameters.Add(GetDataSaveObject(inputBox))
                SaveCachedRingSetParameters2()
            Else
                ' Creates the list on first save when no load has run.
                _cachedRingsetParameters2 = New CachedRingsetParameters2()
                _cachedRingsetParameters2.RingSetParameters.Add(GetDataSaveObject(inputBox))
                SaveCachedRingSetParameters2()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The template chosen in the restore button's list arrives in e.Data.
    ''' </summary>
    Private Sub RestoreParametersButton_RestoreButtonClicked(sender As Object, e As Forms.Create_New_RingSet.RestoreRingSetParametersButton2.RestoreRingSetParametersArgs) Handles RestoreParametersButton.RestoreButtonClicked
        Dim data = e.Data
        RestoreRingsetParameters(data)
    End Sub
    ''' <summary>
    ''' Opens the manage form on the live collection instance, since the collection is a reference
    ''' type and is not copied. Cancel skips saving, so the file is written only after OK.
    ''' </summary>
    Private Sub RestoreParametersButton_ManageButtonClicked(sender As Object, e As EventArgs) Handles RestoreParametersButton.ManageButtonClicked

        If _cachedRingsetParameters2 Is Nothing Then
            _cachedRingsetParameters2 = New CachedRingsetParameters2()
        End If
        Dim manageRingsSettingsForm As New ManageSavedRingSetSettingsForm(_global, _cachedRingsetParameters2.RingSetParameters)
        Dim response = manageRingsSettingsForm.ShowDialog(Me)
        If response = DialogResult.OK Then
            If manageRingsSettingsForm.ToBeRestored IsNot Nothing Then
                ' A restore can itself write the file when it moves the template to the end; the
                ' save below writes it again in either case.
                RestoreRingsetParameters(manageRingsSettingsForm.ToBeRestored)
            End If
            SaveCachedRingSetParameters2()
            ' Re-reads the file just written, which also refreshes the restore button's list.
            LoadCacheRingsetParameters2()
        End If

    End Sub

#End Region

#Region "Controls"

    ''' <summary>
    ''' After a template is restored: its rig is chosen in the rig list (no selection when the list
    ''' lacks it) and, with the reference line, goes into the restored layout parameters.
    ''' </summary>
    Private Sub GlobalParameterSetter()
        InitializeDrillRigComboBox()
        updateSectionParameters()
    End Sub

#End Region

#Region "Data Save Class"

    Partial Public Class DataSaveClass
        Implements IRestorableDataTransferObject

        ''' <summary>
        ''' Save forms of the four parameter sets; each is Nothing when its source set was Nothing.
        ''' </summary>
        Private _loadingParameter As UUBase.RingGeneration.LoadingParameters.DataSaveClass
        Private _drillingParameter As UUBase.RingGeneration.DrillingParameters.DataSaveClass
        Private _stopeLayoutParameter As UUBase.RingGeneration.StopeLayoutParameters.DataSaveClass
        Private _primingParameter As UUBase.RingGeneration.PrimingParameters.DataSaveClass
        Private _drillStartAngle As Double
        Private _drillEndAngle As Double
        Private _name As String
        Private _createdBy As String
        Private _dateCreated As Date?

        ''' <summary>
        ''' Leaves every field at its default value, so a serializer can create an instance and fill
        ''' it through the properties.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>A named template of the window's parameters (angles in radians), stamped with its author and date.</summary>
        Public Sub New(loading As UUBase.RingGeneration.LoadingParameters, drilling As UUBase.RingGeneration.DrillingParameters,
                       stopeLayout As UUBase.RingGeneration.StopeLayoutParameters, priming As UUBase.RingGeneration.PrimingParameters,
                       drillStartAngle As Double, drillEndAngle As Double, name As String, createdBy As String, dateCreated As Date?)
            ' Each set is converted to its save form here, so later edits in the window do not
            ' reach the template. A Nothing set stays Nothing, and LoadToCreateRingSetFormSettings
            ' later swaps in defaults.
            _loadingParameter = If(loading Is Nothing, Nothing, New UUBase.RingGeneration.LoadingParameters.DataSaveClass(loading))
            _drillingParameter = If(drilling Is Nothing, Nothing, New UUBase.RingGeneration.DrillingParameters.DataSaveClass(drilling))
            _stopeLayoutParameter = If(stopeLayout Is Nothing, Nothing, New UUBase.RingGeneration.StopeLayoutParameters.DataSaveClass(stopeLayout))
            _primingParameter = If(priming Is Nothing, Nothing, New UUBase.RingGeneration.PrimingParameters.DataSaveClass(priming))
            _drillStartAngle = drillStartAngle
            _drillEndAngle = drillEndAngle
            _name = name
            _createdBy = createdBy
            _dateCreated = dateCreated
        End Sub

        Public Property LoadingParameter As UUBase.RingGeneration.LoadingParameters.DataSaveClass
            Get
                Return _loadingParameter
            End Get
            Set(value As UUBase.RingGeneration.LoadingParameters.DataSaveClass)
                _loadingParameter = value
            End Set
        End Property

        Public Property DrillingParameter As UUBase.RingGeneration.DrillingParameters.DataSaveClass
            Get
                Return _drillingParameter
            End Get
            Set(value As UUBase.RingGeneration.DrillingParameters.DataSaveClass)
                _drillingParameter = value
            End Set
        End Property

        Public Property StopeLayoutParameter As UUBase.RingGeneration.StopeLayoutParameters.DataSaveClass
            Get
                Return _stopeLayoutParameter
            End Get
            Set(value As UUBase.RingGeneration.StopeLayoutParameters.DataSaveClass)
                _stopeLayoutParameter = value
            End Set
        End Property

        Public Property PrimingParameter As UUBase.RingGeneration.PrimingParameters.DataSaveClass
            Get
                Return _primingParameter
            End Get
            Set(value As UUBase.RingGeneration.PrimingParameters.DataSaveClass)
                _primingParameter = value
            End Set
        End Property

        ''' <summary>
        ''' Angle in radians; RestoreRingsetParameters compares it with 0 and π.
        ''' </summary>
        Public Property DrillStartAngle As Double
            Get
                Return _drillStartAngle
            End Get
            Set(value As Double)
                _drillStartAngle = value
            End Set
        End Property

        Public Property DrillEndAngle As Double
            Get
                Return _drillEndAngle
            End Get
            Set(value As Double)
                _drillEndAngle = value
            End Set
        End Property

        ''' <summary>
        ''' The name typed in the save dialog, used as the template's label.
        ''' </summary>
        Public Property Name As String Implements IRestorableDataTransferObject.Name
            Get
                Return _name
            End Get
            Set(value As String)
                _name = value
            End Set
        End Property

    End Class

#End Region

    ''' <summary>
    ''' The saved ring set parameter templates of the window (the Restore button's list), kept
    ''' in the user's CreateRingSetParameters2.json.
    ''' </summary>
    Public Class CachedRingsetParameters2
        ''' <summary>
        ''' A new instance starts with an empty list, so callers can call Add right after
        ''' construction.
        ''' </summary>
        Public Property RingSetParameters As New System.Collections.ObjectModel.ObservableCollection(Of IRestorableDataTransferObject)
    End Class

    ''' <summary>The four parameter sets a saved template gives back to the window's editors.</summary>
    Public Class StopeMetaLayoutParameter
        Public Property StopeLayoutParameters As UUBase.RingGeneration.StopeLayoutParameters
        Public Property DrillingParameters As UUBase.RingGeneration.DrillingParameters
        Public Property LoadingParameters As UUBase.RingGeneration.LoadingParameters
        Public Property PrimingParameters As UUBase.RingGeneration.PrimingParameters
    End Class

    Partial Public Class DataSaveClass

        ''' <summary>
        ''' The template's parameter sets, with the explosive, primer, detonator and drill rig it names
        ''' found by ID in the repository (Nothing when the repository no longer has them); a set the
        ''' template lacks comes back with its defaults.
        ''' </summary>
        Public Shared Function LoadToCreateRingSetFormSettings(data As DataSaveClass, repository As UUBase.Data.Core.Files.CompressedFlatFileRepositoryService) As StopeMetaLayoutParameter
            Dim result As New StopeMetaLayoutParameter()
            ' Drilling parameters need no repository lookup; every other set resolves its
            ' referenced items first.
            result.DrillingParameters = If(data.DrillingParameter Is Nothing, New UUBase.RingGeneration.DrillingParameters(), data.DrillingParameter.ToParameters())
            result.LoadingParameters = If(data.LoadingParameter Is Nothing, New UUBase.RingGeneration.LoadingParameters(),
                                          data.LoadingParameter.ToParameters(FindById(repository?.Explosives.Items, data.LoadingParameter.ExplosiveId)))
            result.PrimingParameters = If(data.PrimingParameter Is Nothing, New UUBase.RingGeneration.PrimingParameters(),
                                          data.PrimingParameter.ToParameters(FindById(repository?.Primers.Items, data.PrimingParameter.PrimerId),
                                                                             FindById(repository?.Detonators.Items, data.PrimingParameter.DetonatorId)))
            result.StopeLayoutParameters = If(data.StopeLayoutParameter Is Nothing, New UUBase.RingGeneration.StopeLayoutParameters(),
                                              data.StopeLayoutParameter.ToParameters(FindById(repository?.DrillRigs.Items, data.StopeLayoutParameter.DrillRigId)))
            Return result
        End Function

        ''' <summary>
        ''' Returns Nothing when the items or the id are missing, and otherwise the first item whose
        ''' ID equals id under an ordinal, case-sensitive comparison. For example, an id "r1" does
        ''' not match an item with ID "R1", and with two items sharing "r1" the earlier one wins.
        ''' </summary>
        Private Shared Function FindById(Of T As UUBase.Common.Core.Interfaces.ICoreEntity)(items As IEnumerable(Of T), id As String) As T
            If items Is Nothing OrElse String.IsNullOrEmpty(id) Then Return Nothing
            Return items.FirstOrDefault(Function(item) String.Equals(item.ID, id))
        End Function

    End Class

End Class
