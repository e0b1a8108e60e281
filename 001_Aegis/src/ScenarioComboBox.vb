''' <summary>
''' The drop-down of the project's scenarios in the blast management window; items show their Name
''' (the designer sets DisplayMember).
''' </summary>
Public Class ScenarioComboBox
    Inherits DevComponents.DotNetBar.Controls.ComboBoxEx

End Class
