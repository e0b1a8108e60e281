' Shows a cost model's rules in a grid and keeps them in step with the model. The constructor
' copies the rules into a bindable list and hands the list and model to the grid. Model rule
' changes are mirrored into that list, and currency symbol changes retitle the cost column.
Imports System.ComponentModel

Public Class CostModelEditControl
    Private m_Model As CostModel
    Private m_Rules As BindingList(Of CostRule)

    ''' <summary>The grid of the model's cost rules; the rules list follows the model's rules.</summary>
    Public Sub New(model As CostModel)
        InitializeComponent()
        m_Model = model
        ' This is a copy, so later model changes reach the grid only through the handler below.
        m_Rules = New BindingList(Of CostRule)(model.CostRules.ToList())
        AddHandler model.CostRules.CollectionChanged, AddressOf m_Rules_ListChanged
        AddHandler model.PropertyChanged, AddressOf m_Model_PropertyChanged
        CostModelSupergrid1.SetDataSource(m_Rules, model)
    End Sub

    Private Sub m_Rules_ListChanged(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
        If m_Rules Is Nothing Then Return
        ' Added rules are appended at the end, and items that are not CostRule are skipped. A
        ' Replace event carries both lists, so the new rule is added before the old one is
        ' removed.
        If e.NewItems IsNot Nothing Then
            For Each obj In e.NewItems
                Dim def As CostRule = TryCast(obj, CostRule)
                If def IsNot Nothing Then
                    m_Rules.Add(def)
                End If
            Next
        End If
        If e.OldItems IsNot Nothing Then
            For Each obj In e.OldItems
                Dim def As CostRule = TryCast(obj, CostRule)
                If def IsNot Nothing Then
                    m_Rules.Remove(def)
                End If
            Next
        End If
    End Sub

    Private Sub m_Model_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        If CostModelSupergrid1 Is Nothing Then Return
        If m_Model Is Nothing Then Return
        If Not CostModelSupergrid1.CostColumn Is Nothing Then
            ' The cost column header is rebuilt by putting the new symbol into the resource format
            ' string.
            If e.PropertyName = "CurrencySymbol" Then
                CostModelSupergrid1.CostColumn.HeaderText = String.Format(My.Resources.UI_Strings.str_Value2, m_Model.CurrencySymbol)
            End If
        End If
    End Sub
End Class
