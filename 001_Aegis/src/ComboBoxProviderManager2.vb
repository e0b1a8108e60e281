Imports DevComponents.DotNetBar
Imports DevComponents.Editors
Imports UUBase.Data.Core

''' <summary>
''' Lists the items of a repository (by their display names) in a ribbon combo box and reports the
''' item the user picks; PopulateActiveComboBox lists them again with the given item selected,
''' without reporting it.
''' </summary>
Public Class ComboBoxProviderManager2(Of T)

    Public Class ComboBoxProviderManagerEvent2
        Inherits EventArgs

        Public Sub New(item As T)
            Me.Item = item
        End Sub

        Public ReadOnly Property Item As T
    End Class

    Public Delegate Sub ItemSelectedEventHandler(sender As Object, e As ComboBoxProviderManagerEvent2)
    Public Event ItemSelected As ItemSelectedEventHandler

    Private ReadOnly _comboBox As ComboBoxItem
    Private ReadOnly _provider As IDisplayProvider(Of T)
    Private _populating As Boolean

    Public Sub New(comboBox As ComboBoxItem, provider As IDisplayProvider(Of T))
        _comboBox = comboBox
        _provider = provider
        AddHandler _comboBox.SelectedIndexChanged, AddressOf ComboBoxSelectedIndexChanged
        PopulateActiveComboBox(Nothing)
    End Sub

    ''' <summary>Lists the provider's items again and selects the active one (none when it is not listed).</summary>
    Public Sub PopulateActiveComboBox(active As T)
        _populating = True
        Try
            _comboBox.Items.Clear()
            For Each id As DisplayProviderIdentification In _provider.ItemIDs
                Dim comboItem As New ComboItem(id.DisplayName) With {.Tag = id}
                _comboBox.Items.Add(comboItem)
                If active IsNot Nothing AndAlso Object.Equals(_provider.GetItem(id), active) Then _comboBox.SelectedItem = comboItem
            Next
        Finally
            _populating = False
        End Try
    End Sub

    Private Sub ComboBoxSelectedIndexChanged(sender As Object, e As EventArgs)
        If _populating Then Return
        Dim comboItem = TryCast(_comboBox.SelectedItem, ComboItem)
        If comboItem Is Nothing Then Return
        RaiseEvent ItemSelected(Me, New ComboBoxProviderManagerEvent2(_provider.GetItem(DirectCast(comboItem.Tag, DisplayProviderIdentification))))
    End Sub

End Class
