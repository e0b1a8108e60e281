' Date-only grid cell editor: the SuperGrid date-time picker editor with time selection turned
' off, after a one-time license check.
Imports DevComponents.DotNetBar.SuperGrid
Imports System.ComponentModel

Namespace StromaSuperGrid.CellEditor
<LicenseProvider(GetType(Licensing.ComponentLicenseProvider))> Public Class CellDatePicker
    Inherits GridDateTimePickerEditControl

    Shared Sub New()
        LicenseManager.Validate(GetType(CellDatePicker))
    End Sub

    Public Sub New()
        Me.TimeSelectionEnabled = False
    End Sub

End Class
End Namespace
