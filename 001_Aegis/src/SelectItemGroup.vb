' Dialog for choosing or typing one group name for a set of groupable items. The combo box lists
' every distinct non-empty group name found across all items, and starts filled only when the
' selected items share exactly one group. OK stores the combo text in Group and closes, Cancel
' closes without setting it, and OK is enabled only while the text is non-empty.
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.UI.Interfaces

Public Class SelectItemGroup
    Inherits ChildFormSuperClass
    Private selected_items As IEnumerable(Of IGroupable)
    Private all_items As IEnumerable(Of IGroupable)


    Public Sub New(selected_items As IEnumerable(Of IGroupable), all_items As IEnumerable(Of IGroupable))
        InitializeComponent()
        Me.selected_items = selected_items
        Me.all_items = all_items

        Me.initComboBoxItem()
        Dim list = getExistGroups(selected_items)
        ' No group or mixed groups among the selected items leave the box empty, e.g. groups "A"
        ' and "B" give two names.
        If list.Count = 1 Then
            Me.ComboBoxEx1.Text = list.First
        End If

    End Sub

    Private Sub initComboBoxItem()

        For Each item In getExistGroups(Me.all_items)
            Dim buttonItem As New ButtonItem
            buttonItem.Text = item
            Me.ComboBoxEx1.Items.Add(buttonItem)
        Next
    End Sub


    ''' <summary>
    ''' A null sequence yields an empty list, and names are compared by default case-sensitive
    ''' string equality, so "A" and "a" both appear.
    ''' </summary>
    Private Function getExistGroups(items As IEnumerable(Of Object)) As List(Of String)
        If items Is Nothing Then
            Return New List(Of String)
        End If

        Return items.Where(Function(item)
                               Return TypeOf (item) Is IGroupable AndAlso
                                      Not String.IsNullOrEmpty(DirectCast(item, IGroupable).GroupName)
                           End Function).Select(Function(item)
                                                    Return DirectCast(item, IGroupable).GroupName
                                                End Function).Distinct.ToList
    End Function

    Public Property Group As String

    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click
        Me.Group = Me.ComboBoxEx1.Text
        Me.Close()
    End Sub

    Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

    Private Sub ComboBoxEx1_TextChanged(sender As Object, e As EventArgs) Handles ComboBoxEx1.TextChanged
        Me.btn_ok.Enabled = Not String.IsNullOrEmpty(Me.ComboBoxEx1.Text)
    End Sub
End Class
