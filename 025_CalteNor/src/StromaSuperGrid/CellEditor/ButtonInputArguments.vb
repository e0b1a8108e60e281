' Holds the normal image, hover image and cell value that CellEditor_Button copies when
' constructed; its shared constructor validates the license.
Imports System.ComponentModel

Namespace StromaSuperGrid.CellEditor
<LicenseProvider(GetType(Licensing.ComponentLicenseProvider))> Public Class ButtonInputArguments

    Shared Sub New()
        LicenseManager.Validate(GetType(ButtonInputArguments))
    End Sub

    Public Property Image As System.Drawing.Image

    Public Property ImageHover As System.Drawing.Image

    Public Property ValueWhenPressed As String

End Class
End Namespace
