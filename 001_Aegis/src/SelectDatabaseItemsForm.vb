Imports UUBase.Common.Core

''' <summary>
''' The cost model manager's "add from database" dialog: lists the explosives, primers or
''' detonators of the active repository; OK adds a cost rule for each one checked (explosives by
''' name, detonators one per leg length, in the project's units) to the list it was given.
''' </summary>
Public Class SelectDatabaseItemsForm
    Inherits ChildFormSuperClass

    ''' <summary>The kind of database item the dialog lists.</summary>
    Public Enum DatabaeItemType
        ''' <summary>
        ''' Each member picks both the repository collection DatabaseItems lists and the dialog's
        ''' title; any value other than Explosive or Primer is treated as Detonator.
        ''' </summary>
        Explosive
        Primer
        Detonator
    End Enum

    Private ReadOnly _itemType As DatabaeItemType
    ''' <summary>
    ''' The caller's list, filled in place when OK is clicked; the dialog keeps no rules of its own.
    ''' </summary>
    Private ReadOnly _selectedRules As List(Of CostRule)
    ''' <summary>
    ''' CheckOnClick lets one click toggle a check, and with IntegralHeight off the docked list
    ''' fills the form without snapping to whole rows.
    ''' </summary>
    Private ReadOnly _itemsList As New CheckedListBox() With {.Dock = DockStyle.Fill, .CheckOnClick = True, .IntegralHeight = False}
    ''' <summary>
    ''' Setting DialogResult on each button, together with AcceptButton and CancelButton below, lets
    ''' Enter and Esc end the dialog with OK or Cancel.
    ''' </summary>
    Private ReadOnly _okButton As New Button() With {.Text = "OK", .DialogResult = DialogResult.OK}
    Private ReadOnly _cancelButton As New Button() With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}

    Public Sub New(globalSettings As GlobalSettings, itemType As DatabaeItemType, selectedRules As List(Of CostRule))
        MyBase.New(globalSettings)
        _itemType = itemType
        _selectedRules = selectedRules

        Dim buttons As New FlowLayoutPanel() With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .AutoSize = True}
        ' With right-to-left flow, the first control added sits rightmost, so Cancel ends up to
        ' the right of OK.
        buttons.Controls.Add(_cancelButton)
        buttons.Controls.Add(_okButton)
        ' The Fill list is added before the bottom panel so the panel docks first and the list
        ' takes only the space left above it.
        Me.Controls.Add(_itemsList)
        Me.Controls.Add(buttons)
        AcceptButton = _okButton
        CancelButton = _cancelButton
        ClientSize = New Size(320, 400)
        FormBorderStyle = FormBorderStyle.SizableToolWindow
        StartPosition = FormStartPosition.CenterParent
        Text = If(itemType = DatabaeItemType.Explosive, My.Resources.UI_Strings.str_Explosive,
                  If(itemType = DatabaeItemType.Primer, My.Resources.UI_Strings.str_Primer1, My.Resources.UI_Strings.str_Detonator1))

        ' The list is filled once, here; each item is wrapped so the box shows its name.
        For Each item As Object In DatabaseItems()
            _itemsList.Items.Add(New ListItem(item))
        Next
        AddHandler _okButton.Click, AddressOf OkButton_Click
    End Sub

    Private Function DatabaseItems() As IEnumerable(Of Object)
        ' With no settings or no active repository, the dialog lists nothing.
        If _global Is Nothing OrElse _global.ActiveRepository Is Nothing Then Return New List(Of Object)
        Select Case _itemType
            Case DatabaeItemType.Explosive
                Return _global.ActiveRepository.Explosives.Items.Cast(Of Object)()
            Case DatabaeItemType.Primer
                Return _global.ActiveRepository.Primers.Items.Cast(Of Object)()
            Case Else
                Return _global.ActiveRepository.Detonators.Items.Cast(Of Object)()
        End Select
    End Function

    Private Sub OkButton_Click(sender As Object, e As EventArgs)
        If _selectedRules Is Nothing Then Return
        ' Without an active project the rules are named in metric units.
        Dim metric As Boolean = _global Is Nothing OrElse _global.ActiveProject Is Nothing OrElse _global.ActiveProject.Metric
        For Each checkedItem As ListItem In _itemsList.CheckedItems
            Dim explosive = TryCast(checkedItem.Item, Explosive)
            Dim primer = TryCast(checkedItem.Item, Primer)
            Dim detonator = TryCast(checkedItem.Item, Detonator)
            If explosive IsNot Nothing Then
                ' Explosive rules are named by the same GetExplosiveCostingName that ScenarioCosts
                ' uses for charges, here with NaN as its second argument.
                AddRule(CostRule.ProductType.Explosive, CostRule.GetExplosiveCostingName(explosive, Double.NaN, metric), metric)
            ElseIf primer IsNot Nothing Then
                AddRule(CostRule.ProductType.Primer, primer.Name, metric)
            ElseIf detonator IsNot Nothing Then
                ' A detonator with no leg lengths gets one rule under its plain name; otherwise it
                ' gets one rule per leg length.
                If detonator.LegLengths Is Nothing OrElse detonator.LegLengths.Count = 0 Then
                    AddRule(CostRule.ProductType.Detonator, detonator.Name, metric)
                Else
                    For Each legLength In detonator.LegLengths
                        AddRule(CostRule.ProductType.Detonator, CostRule.GetDetonatorCostingName(detonator, legLength.LegLength, metric), metric)
                    Next
                End If
            End If
        Next
        Close()
    End Sub

    Private Sub AddRule(product As CostRule.ProductType, name As String, metric As Boolean)
        ' CompareCostRules is the comparer ScenarioCosts.FindRule tries first when it matches a
        ' charge's product to a rule.
        CostModel.AddRule(_selectedRules, New CompareCostRules, product, name, metric)
    End Sub

    ''' <summary>A database item shown by its name.</summary>
    Private NotInheritable Class ListItem
        Public ReadOnly Property Item As Object
        Public Sub New(item As Object)
            Me.Item = item
        End Sub
        Public Overrides Function ToString() As String
            ' Explosives, primers and detonators each have a Name (late bound).
            Dim named As Object = Item
            ' Name is late bound, so an item type without a Name member fails here at run time.
            Return CStr(named.Name)
        End Function
    End Class

End Class
