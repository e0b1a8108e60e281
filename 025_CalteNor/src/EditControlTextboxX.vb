' A grid text box editor that makes a cell read-only whenever its row's data item lists the
' column's DataPropertyName in ReadOnlyProperties.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style

<LicenseProvider(GetType(LocalizedLicenseProvider))>
Public Class EditControlTextboxX
    Inherits GridTextBoxXEditControl

    Shared Sub New()
        LicenseManager.Validate(GetType(EditControlTextboxX))
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub


    Public Overrides Sub InitializeContext(cell As GridCell, style As CellVisualStyle)
        Dim containReadonlyProperties As IContainReadonlyProperties
        ' Cells without a row skip base initialization entirely.
        If Not (cell.GridRow Is Nothing) Then
            containReadonlyProperties = TryCast(cell.GridRow.DataItem, IContainReadonlyProperties)
            If Not (containReadonlyProperties Is Nothing) Then
                ' If the item lists "Name" and the column binds "Name", the cell becomes
                ' read-only. Otherwise ReadOnly is set to False, which overrides any earlier
                ' setting.
                cell.ReadOnly = containReadonlyProperties.ReadOnlyProperties.Contains(cell.GridColumn.DataPropertyName)
            End If

            MyBase.InitializeContext(cell, style)
        End If
    End Sub
End Class
