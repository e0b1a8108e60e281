''' <summary>
''' The drop-down of the project's scenarios in the blast management window; items show their Name
''' (the designer sets DisplayMember).
''' </summary>
Public Class ScenarioComboBox
    Inherits DevComponents.DotNetBar.Controls.ComboBoxEx

    ''' <summary>Lists the scenarios, in their order.</summary>
    Public Sub Initialize(scenarios As IEnumerable)
        Items.Clear()
        If scenarios Is Nothing Then Return
        For Each s In scenarios
            Items.Add(s)
        Next
    End Sub

    ''' <summary>The scenario picked (Nothing when none); setting it picks that scenario.</summary>
    Public Property SelectedObject As Object
        Get
            Return SelectedItem
        End Get
        Set(value As Object)
            SelectedItem = value
        End Set
    End Property

End Class
