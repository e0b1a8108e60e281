' Wraps one cost model tied to a file, keeping a cloned snapshot so edits can be detected, saved
' or reverted, and hosting the edit control whose grid shows the model's cost rules. The
' constructor loads or creates the model and takes the snapshot. SetupCostModelChangedHandlers
' forwards model and rule changes as NeedsSave notifications, and SetupGrid builds the edit
' control and routes the grid's delete action to RemoveSelected. Save validates, writes the file
' and re-snapshots, while Revert replaces the current model with a clone of the snapshot;
' listeners learn of changes through PropertyChanged using the PI_ names.
Imports System.ComponentModel
Imports System.IO
Imports DevComponents.DotNetBar
Imports CalteNor
Public Class CostModelManagedItem
    Implements INotifyPropertyChanged

    ''' <summary>
    '''     Event signalling a property has changed
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    '''     Raises the PropertyChanged event.
    ''' </summary>
    ''' <param name="str">The name of the property</param>
    Public Sub OnPropertyChanged(ByVal str As String)
        ' Raised synchronously on the calling thread; callers pass one of the PI_ constants so the
        ' name matches a real property that bound listeners can re-read.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    Public Const PI_COST_MODEL As String = "CostModelItem"
    ''' <summary>
    ''' The values match the Filename and NeedsSave property names, so data bindings refresh the
    ''' right property when these are raised.
    ''' </summary>
    Public Const PI_FILENAME As String = "Filename"
    Public Const PI_NEEDS_SAVING As String = "NeedsSave"

    Private _filename As String ' Filename (with extension) without path of the associated Cost Model file
    ''' <summary>
    ''' Compared with the current model by NeedsSave and Revert, and replaced with a fresh clone
    ''' after each successful Save.
    ''' </summary>
    Private _originalCostModel As CostModel ' original Cost Model to be used to check for saves
    Private _currentCostModel As CostModel ' Cost Model of the item

    Private _costModelEditControl As CostModelEditControl
    Private _costRuleBindingList As BindingList(Of CostRule)

    ''' <summary>
    ''' A cost model and its file. With no model given, the file is read if it exists, else a new
    ''' model is made. A copy is kept as the original, so NeedsSave is False until an edit.
    ''' </summary>
    Public Sub New(filename As String, model As CostModel)
        If model Is Nothing Then
            If Not String.IsNullOrEmpty(filename) AndAlso File.Exists(filename) Then
                Using fileStream As New FileStream(filename, FileMode.Open, FileAccess.Read)
                    model = New CostModel(fileStream)
                End Using
            Else
                ' Reached when the filename is empty or Nothing, or the file does not exist yet,
                ' giving an empty unsaved model.
                model = New CostModel()
            End If
        End If
        _currentCostModel = model
        ' Runs after the model is assigned so the setter can rename it, and before the clone so
        ' the snapshot carries the same name; for example "C:\m\Rates.cmf" names the model "Rates"
        ' without making NeedsSave True.
        Me.Filename = filename
        _originalCostModel = _currentCostModel.Clone()
    End Sub

    Public ReadOnly Property CostModelItem As CostModel
        Get
            Return _currentCostModel
        End Get
    End Property

    Public Property Filename As String
        Get
            Return _filename
        End Get
        Set(ByVal value As String)
            ' Ordinal, case-sensitive comparison: setting the same name raises nothing, but
            ' changing Nothing to an empty string still raises the event without renaming the
            ' model.
            If Not String.Equals(_filename, value) Then
                _filename = value
                ' Need to update the name that is tied to the Cost Model
                If CostModelItem IsNot Nothing Then
                    If Not String.IsNullOrEmpty(_filename) Then
                        CostModelItem.Name = Path.GetFileNameWithoutExtension(_filename)
                    End If
                End If
                OnPropertyChanged(PI_FILENAME)
            End If
        End Set
    End Property

    Public ReadOnly Property NeedsSave As Boolean
        Get
            ' Shared Object.Equals returns True for the same reference and False if either side is
            ' Nothing, otherwise deferring to CostModel's own Equals, so this reflects content
            ' only as far as that comparison does.
            Return Not Equals(_currentCostModel, _originalCostModel)
        End Get
    End Property

    Public Property CostModelEditControl As CostModelEditControl
        Get
            Return _costModelEditControl
        End Get
        Set(ByVal value As CostModelEditControl)
            If value IsNot _costModelEditControl Then
                _costModelEditControl = value
            End If
        End Set
    End Property

    Public ReadOnly Property Supergrid As CostModelSupergrid
        Get
            ' Stays Nothing until SetupGrid or a caller assigns an edit control.
            If CostModelEditControl Is Nothing Then Return Nothing
            Return CostModelEditControl.CostModelSupergrid1
        End Get
    End Property

    ''' <summary>
    ''' Each call adds another subscription, so calling it twice without
    ''' RemoveCostModelChangedHandlers in between doubles every NeedsSave notification.
    ''' </summary>
    Public Sub SetupCostModelChangedHandlers()
        ' Handlers for when the data changes
        If _currentCostModel IsNot Nothing Then
            AddHandler _currentCostModel.PropertyChanged, AddressOf CostModelPropertyChangedHandler
            AddHandler _currentCostModel.CostRules.ElementPropertyChanged, AddressOf CostModelItemPropertyChangedHandler
            AddHandler _currentCostModel.CostRules.CollectionChanged, AddressOf CostModelCollectionChangedHandler
        End If
    End Sub

    Public Sub RemoveCostModelChangedHandlers()
        If _currentCostModel IsNot Nothing Then
            RemoveHandler _currentCostModel.PropertyChanged, AddressOf CostModelPropertyChangedHandler
            RemoveHandler _currentCostModel.CostRules.ElementPropertyChanged, AddressOf CostModelItemPropertyChangedHandler
            RemoveHandler _currentCostModel.CostRules.CollectionChanged, AddressOf CostModelCollectionChangedHandler
        End If
    End Sub

    ''' <summary>
    ''' All three handlers only announce that NeedsSave may have changed; the actual comparison
    ''' happens when listeners read the NeedsSave property.
    ''' </summary>
    Public Sub CostModelCollectionChangedHandler(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        OnPropertyChanged(PI_NEEDS_SAVING)
    End Sub

    Public Sub CostModelItemPropertyChangedHandler(sender As Object, e As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of CostRule).ElementPropertyChangedEventArgs)
        OnPropertyChanged(PI_NEEDS_SAVING)
    End Sub

    Public Sub CostModelPropertyChangedHandler(sender As Object, e As PropertyChangedEventArgs)
        OnPropertyChanged(PI_NEEDS_SAVING)
    End Sub

    Public Sub SetupGrid()
        If CostModelItem IsNot Nothing Then
            CostModelEditControl = New CostModelEditControl(CostModelItem)
        End If
        ' Needs an edit control: if there is no model and none was assigned earlier, Supergrid is
        ' Nothing at this point.
        Supergrid.StromaGrid1.AttachBasicRowContextMenu()
        Dim rowContextMenu = TryCast(Supergrid.StromaGrid1.RowContextMenu, BasicRowContextMenu)
        If rowContextMenu IsNot Nothing Then
            rowContextMenu.MoveRowDownButton.Visible = False
            rowContextMenu.MoveRowUpButton.Visible = False
            ' The grid's own delete is unhooked so the menu's Delete goes only through
            ' RemoveSelected, with its confirmation prompt and removal from the data source.
            RemoveHandler rowContextMenu.DeletePressed, AddressOf Supergrid.StromaGrid1.ContextMenu_DeleteRow
            AddHandler rowContextMenu.DeletePressed,
                Sub(ByVal sender As Object, ByVal e As EventArgs)
                    RemoveSelected()
                End Sub
        End If
    End Sub

    Public Sub Save()
        If CostModelItem IsNot Nothing Then
            ' An invalid model is not written; CheckValidityOfCostModel has already shown the
            ' reason to the user.
            If Not CheckValidityOfCostModel() Then
                Return
            End If
            ' Stamped before writing so the file and the next snapshot both carry the same update
            ' time.
            _currentCostModel.DateUpdated = DateTime.Now
            ' saving by default to the latest version
            Using fileStream As New FileStream(Filename, FileMode.Create)
                _currentCostModel.Write(fileStream, 1000)
            End Using

            ' Set the original Cost Model used to check for changes to the new Cost Model
            _originalCostModel = _currentCostModel.Clone()
            OnPropertyChanged(PI_NEEDS_SAVING)
            If Supergrid IsNot Nothing AndAlso Supergrid.SuperGridControl1 IsNot Nothing Then
                ' The grid's dirty-row markers are cleared so they match the saved state.
                Supergrid.SuperGridControl1.PrimaryGrid.ClearDirtyRowMarkers()
            End If
        End If
    End Sub

    Public Sub Revert()
        If Not Equals(_currentCostModel, _originalCostModel) Then
            ' revert the item's Cost Model with the original Cost Model used
            _currentCostModel = _originalCostModel.Clone()
            OnPropertyChanged(PI_NEEDS_SAVING)
            Supergrid.SuperGridControl1.PrimaryGrid.ClearDirtyRowMarkers()
        End If
    End Sub

    ''' <summary>
    ''' Returns False when there is no model and also when the model is invalid, after showing a
    ''' message; only a valid model gives True.
    ''' </summary>
    Public Function CheckValidityOfCostModel() As Boolean
        If CostModelItem IsNot Nothing Then
            ' Check the Validity of the Cost Model first before saving

            If Not CostModelItem.Valid Then
                ' Check the specific invalidity of the Cost Model
                If CostModelItem.HasEmptyCosts AndAlso CostModelItem.AllItemsUnique Then
                    MessageBox.Show(
                            My.Resources.UI_Strings.str_The_cost_model_cannot_be_saved_because1,
                            My.Resources.UI_Strings.str_Contains_Null_Cost_Rules, MessageBoxButtons.OK,
                        MessageBoxIcon.Error)
                ElseIf Not CostModelItem.HasEmptyCosts AndAlso Not CostModelItem.AllItemsUnique Then
                    ' Reached when costs are filled but rules repeat; every other invalid case,
                    ' including both faults at once, falls to the combined message below.
                    MessageBox.Show(
                            My.Resources.UI_Strings.str_The_cost_model_cannot_be_saved_because2,
                            My.Resources.UI_Strings.str_Contains_Duplicate_Cost_Rules, MessageBoxButtons.OK,
                        MessageBoxIcon.Error)
                Else
                    MessageBox.Show(
                            My.Resources.UI_Strings.str_The_cost_model_cannot_be_saved_because,
                            My.Resources.UI_Strings.str_Contains_Duplicate_and_Empty_Cost, MessageBoxButtons.OK,
                        MessageBoxIcon.Error)
                End If
                Return False
            Else
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Removes the selected rows from the data source, as well as the grid.
    ''' </summary>
    Public Sub RemoveSelected()
        Dim elems As DevComponents.DotNetBar.SuperGrid.SelectedElementCollection
        elems = Supergrid.SuperGridControl1.GetSelectedElements()

        ' An empty selection returns without prompting.
        If elems Is Nothing OrElse elems.Count = 0 Then Return
        ' The default button is No, and the format argument adds a plural "s" when more than one
        ' element is selected.
        If MessageBox.Show(
            String.Format(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_the15,
                          If(elems.Count > 1, "s", String.Empty)),
            My.Resources.UI_Strings.str_Delete_Rows,
            MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) _
                <> Windows.Forms.DialogResult.Yes Then Return
        ' Selected cells resolve to their row's rule, so selecting cells deletes whole rules; each
        ' removal from CostRules raises CollectionChanged, which reports NeedsSave once the
        ' handlers are set up.
        For Each elem As DevComponents.DotNetBar.SuperGrid.GridElement In elems
            If TypeOf elem Is DevComponents.DotNetBar.SuperGrid.GridRow Then
                Dim rule As CostRule = TryCast(
                    DirectCast(elem, DevComponents.DotNetBar.SuperGrid.GridRow).DataItem,
                    CostRule)
                If rule IsNot Nothing Then CostModelItem.CostRules.Remove(rule)
            ElseIf TypeOf elem Is DevComponents.DotNetBar.SuperGrid.GridCell Then
                Dim rule As CostRule = TryCast(
                    DirectCast(elem, DevComponents.DotNetBar.SuperGrid.GridCell).GridRow.DataItem, CostRule)
                If rule IsNot Nothing Then CostModelItem.CostRules.Remove(rule)
            End If
        Next
    End Sub
End Class
