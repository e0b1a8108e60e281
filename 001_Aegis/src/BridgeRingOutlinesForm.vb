' A dialog that builds bridged outline meshes for the rings picked in a tree and adds them to the
' active project's CAD mesh list. The constructor builds settings keys, creates a controller for
' the ring set and the project's AegisMesh objects, and restores the last saved choices from the
' global string map. Apply and OK both call ApplyChanges. It removes the batch this dialog added
' before and adds the new one, so repeated applies replace outlines rather than pile them up.
' Closing with any result other than OK removes whatever was added, and only OK saves the choices
' back to the string map.
Imports System.Globalization
Imports calmeZo.UI.Controls.Dialogs
Imports calmeZo.UI.Controls.Modules
Imports calmeZo.Utilities.Helpers

Public Class BridgeRingOutlinesForm

    Private _Controller As BridgeRingOutlinesController
    Public Property Controller As BridgeRingOutlinesController
        Get
            Return _Controller
        End Get
        Set(value As BridgeRingOutlinesController)
            ' Assigning the same instance returns early, so the ring tree is not rebuilt for no
            ' change.
            If _Controller Is value Then
                Return
            End If

            _Controller = value

            If _Controller IsNot Nothing Then
                ' The tree is refilled from the new controller's ring set, so the constructor's
                ' assignment is what first populates it.
                Me.DisplayRingsTree.UpdateTree(_Controller.GenerateOutlineController.Ringset, False)
            End If
        End Set
    End Property

    Private Sub AfterCheck(ByVal sender As System.Object, ByVal e As DevComponents.AdvTree.AdvTreeCellEventArgs) Handles DisplayRingsTree.AfterRecursiveCheck
        ' Every recursive check change replaces the controller's selection with the tree's current
        ' selection, so generation always uses what the tree shows.
        _Controller.GenerateOutlineController.SelectedRings = DisplayRingsTree.GetSelectedRings()
    End Sub

    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        ' When no meshes come out, ApplyChanges returns False, the dialog stays open and the
        ' settings are not saved.
        If ApplyChanges() Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            ' Settings are saved only on a successful OK, never on Apply.
            UpdateRingsoutlinesDictionary()
            Me.Close()
        End If
    End Sub

    Private Sub btn_apply_Click(sender As Object, e As EventArgs) Handles btn_apply.Click
        ApplyChanges()
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        ' OnClosing sees Cancel and removes any meshes an earlier Apply added.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btn_options_ShowTrailingZerosCheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles btn_options.ShowTrailingZerosCheckedChanged
        ControlExtensions.ShowTrailingZeros(Me, Me.btn_options.ShowTrailingZeroesChecked)
    End Sub

    Private Sub btn_options_ShowUnitSelectorsChecked(ByVal sender As Object, ByVal e As EventArgs) Handles btn_options.ShowUnitSelectorsCheckedChanged
        ControlExtensions.ShowUnitSelectors(Me, Me.btn_options.ShowUnitSelectorsChecked)
    End Sub

    Private Sub btn_decrease_digits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_decrease_digits.Click
        ' The controller changes its digit count first, and that count is then pushed to every
        ' control on the form, so the controller holds the value that counts.
        Me.Controller.GenerateOutlineController.DecreaseDecimalDigits()
        ControlExtensions.ChangeNumberOfDecimals(Me, Me.Controller.GenerateOutlineController.NumDecimalDigits)
    End Sub

    Private Sub btn_increase_digits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_increase_digits.Click
        Me.Controller.GenerateOutlineController.IncreaseDecimalDigits()
        ControlExtensions.ChangeNumberOfDecimals(Me, Me.Controller.GenerateOutlineController.NumDecimalDigits)
    End Sub

    ''' <summary>
    ''' The meshes this dialog has put into the project, kept so that a later apply or a close
    ''' without OK can take exactly these back out.
    ''' </summary>
    Private _outlineMeshes As List(Of UU_CAD.CADMesh)

    ''' <summary>
    ''' Keys into the global string map, each made of the form's Name, a dot and a property name;
    ''' for a Name of "BridgeRingOutlinesForm" the collar key is
    ''' "BridgeRingOutlinesForm.CollarOffset".
    ''' </summary>
    Private KeyCollarOffset As String
    Private KeyToeOffset As String
    Private KeyLeftOffset As String
    Private KeyRightOffset As String
    Private KeySlotOffset As String
    Private KeyIncludeSlot As String
    Private KeyExtendToMesh As String
    Private KeyLimitToStopeLimit As String
    Private KeyMeasureFrom As String
    Private KeyLeftRightOffsetMode As String
    Private KeyMeshType As String
    Private KeyIntersectionLocation As String

    ''' <summary>Bridged outlines of the ring set's rings; the last choices come back from the settings' string map.</summary>
    Public Sub New(globalSettings As GlobalSettings, ringSet As RingSet)
        MyBase.New(globalSettings)
        InitializeComponent()
        _outlineMeshes = New List(Of UU_CAD.CADMesh)
        ' Keys are built after InitializeComponent, so they use whatever Name the form has at that
        ' point.
        KeyCollarOffset = Name & "." & NameOf(GenerateRingOutlineController.CollarOffset)
        KeyToeOffset = Name & "." & NameOf(GenerateRingOutlineController.ToeOffset)
        KeyLeftOffset = Name & "." & NameOf(GenerateRingOutlineController.LeftOffset)
        KeyRightOffset = Name & "." & NameOf(GenerateRingOutlineController.RightOffset)
        KeySlotOffset = Name & ".SlotOffset"
        KeyIncludeSlot = Name & "." & NameOf(GenerateRingOutlineController.IncludeSlot)
        KeyExtendToMesh = Name & "." & NameOf(GenerateRingOutlineController.ExtendToMesh)
        KeyLimitToStopeLimit = Name & "." & NameOf(GenerateRingOutlineController.LimitToStopeLimit)
        KeyMeasureFrom = Name & "." & NameOf(GenerateRingOutlineController.MeasureFrom)
        KeyLeftRightOffsetMode = Name & "." & NameOf(GenerateRingOutlineController.LeftRightOffsetMode)
        KeyMeshType = Name & "." & NameOf(GenerateRingOutlineController.MeshTypeToTrace)
        KeyIntersectionLocation = Name & "." & NameOf(GenerateRingOutlineController.IntersectionLocation)
        ' Assigning through the property, not the field, is what fills the ring tree; only project
        ' meshes that are AegisMesh are handed to the generator.
        Controller = New BridgeRingOutlinesController() With {
            .GenerateOutlineController = New GenerateRingOutlineController() With {
                .Ringset = ringSet,
                .Meshes = New AegisMeshList(globalSettings.ActiveProject.CADMeshes.OfType(Of AegisMesh)())}}
        ' Saved values are restored after the controller exists and before the control is
        ' initialized, so the control receives a controller that already holds them.
        ReadRingOutlineDictionary()
        BridgeRingOutlinesControl1.Initialize(Controller, globalSettings)
    End Sub

    Protected Overrides Sub OnClosing(e As System.ComponentModel.CancelEventArgs)
        ' Any result other than OK, including closing with the window's close button, removes the
        ' meshes added so far.
        If DialogResult <> System.Windows.Forms.DialogResult.OK Then
            Cancel()
        End If
        MyBase.OnClosing(e)
    End Sub

    Private Function ApplyChanges() As Boolean
        Dim output = Controller.GenerateBridgedMeshes()

        ' On Nothing or an empty list the project is left as it was, including any batch from an
        ' earlier Apply.
        If output Is Nothing OrElse output.Count = 0 Then
            CustomMessageBox.Show(Me, "No meshes were created with these parameters. No changes will be applied.", "No Outlines", MessageType.Info, {CustomMessageBox.OkButton()}, Nothing, Nothing, Nothing, False, FormStartPosition.CenterParent)
            Return False
        End If

        ' Cancel the previous results of this generation by removing the meshes
        ' from the original list.
        Cancel()

        ' Add the current outlines to the list.
        For Each AegisMesh As AegisMesh In output
            ' Each mesh takes the controller's group name before it is stored.
            AegisMesh.GroupName = Me.Controller.GenerateOutlineController.GroupName
            ' The Id gets the ring set's ID and a "t" prefixed; ring set ID 5 and mesh Id 12 give
            ' "5t12".
            AegisMesh.Id = String.Format("{0}t{1}", Me.Controller.GenerateOutlineController.Ringset.ID, AegisMesh.Id)
        Next

        ' The new batch is recorded before it goes into the project, so the next Cancel can find
        ' and remove it.
        _outlineMeshes.AddRange(output)

        ' Add the outlines to the CADMeshes list.
        _global.ActiveProject.CADMeshes.AddRange(_outlineMeshes)
        Return True
    End Function

    Private Sub Cancel()
        ' Remove the outlines from the collection.
        _global.ActiveProject.CADMeshes.RemoveObjects(_outlineMeshes)
        ' The list is emptied once its meshes are out of the project, so a second Cancel removes
        ' nothing more.
        _outlineMeshes.Clear()
    End Sub

    Private Sub UpdateRingsoutlinesDictionary()
        ' Invariant culture keeps the stored text the same under any locale; an offset of 1.5 is
        ' always stored as "1.5", never "1,5".
        _global.StringMap(KeyCollarOffset) = Me.Controller.GenerateOutlineController.CollarOffset.ToString(CultureInfo.InvariantCulture)
        _global.StringMap(KeyToeOffset) = Me.Controller.GenerateOutlineController.ToeOffset.ToString(CultureInfo.InvariantCulture)
        _global.StringMap(KeyLeftOffset) = Me.Controller.GenerateOutlineController.LeftOffset.ToString(CultureInfo.InvariantCulture)
        _global.StringMap(KeyRightOffset) = Me.Controller.GenerateOutlineController.RightOffset.ToString(CultureInfo.InvariantCulture)
        ' Booleans are stored as "True" or "False".
        _global.StringMap(KeyIncludeSlot) = Me.Controller.GenerateOutlineController.IncludeSlot.ToString(CultureInfo.InvariantCulture)
        _global.StringMap(KeyExtendToMesh) = Me.Controller.GenerateOutlineController.ExtendToMesh.ToString(CultureInfo.InvariantCulture)
        _global.StringMap(KeyLimitToStopeLimit) = Me.Controller.GenerateOutlineController.LimitToStopeLimit.ToString(CultureInfo.InvariantCulture)
        ' Enum settings are stored as their integer values and cast back when read.
        _global.StringMap(KeyMeasureFrom) = Convert.ToInt32(Me.Controller.GenerateOutlineController.MeasureFrom).ToString(CultureInfo.InvariantCulture)
        _global.StringMap(KeyLeftRightOffsetMode) = Convert.ToInt32(Me.Controller.GenerateOutlineController.LeftRightOffsetMode).ToString(CultureInfo.InvariantCulture)
        _global.StringMap(KeyMeshType) = Convert.ToInt32(Me.Controller.GenerateOutlineController.MeshTypeToTrace).ToString(CultureInfo.InvariantCulture)
        _global.StringMap(KeyIntersectionLocation) = Convert.ToInt32(Me.Controller.GenerateOutlineController.IntersectionLocation).ToString(CultureInfo.InvariantCulture)
    End Sub

    Private Sub ReadRingOutlineDictionary()
        ' A missing key falls back to the default given here: 0.0 for offsets, False for flags and
        ' 0 for enums.
        Me.Controller.GenerateOutlineController.CollarOffset = DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, KeyCollarOffset, 0.0)
        Me.Controller.GenerateOutlineController.ToeOffset = DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, KeyToeOffset, 0.0)
        Me.Controller.GenerateOutlineController.LeftOffset = DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, KeyLeftOffset, 0.0)
        Me.Controller.GenerateOutlineController.RightOffset = DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, KeyRightOffset, 0.0)
        Me.Controller.GenerateOutlineController.IncludeSlot = DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, KeyIncludeSlot, False)
        Me.Controller.GenerateOutlineController.ExtendToMesh = DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, KeyExtendToMesh, False)
        Me.Controller.GenerateOutlineController.LimitToStopeLimit = DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, KeyLimitToStopeLimit, False)
        ' The stored integer is cast straight to the enum, so the default 0 gives whichever member
        ' has the value 0.
        Me.Controller.GenerateOutlineController.MeasureFrom = CType(DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, KeyMeasureFrom, 0), RingOutlineGenerator.MeasureFrom)
        Me.Controller.GenerateOutlineController.LeftRightOffsetMode = CType(DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, KeyLeftRightOffsetMode, 0), RingOutlineGenerator.OffsetMode)
        Me.Controller.GenerateOutlineController.MeshTypeToTrace = CType(DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, KeyMeshType, 0), AegisMesh.MeshType)
        Me.Controller.GenerateOutlineController.IntersectionLocation = CType(DictionaryHelpers.RetrieveValueFromDictionary(_global.StringMap, KeyIntersectionLocation, 0), RingOutlineGenerator.IntersectionPoint)
    End Sub

End Class
