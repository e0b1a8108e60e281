' Grid cell editor showing a flat, transparent image button. The constructor copies images and a
' press value from ButtonInputArguments, and InitializeContext blanks the text and shows or hides
' the button from the cell's value. A click writes the press value into the cell.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar

Namespace StromaSuperGrid.CellEditor
<LicenseProvider(GetType(Licensing.ComponentLicenseProvider))> Public Class CellEditor_Button
    Inherits GridButtonXEditControl

    Private _ImageDisabled As System.Drawing.Image
    Private _ImagePressed As System.Drawing.Image
    Private _ValueWhenPressed As String

    ''' <summary>
    ''' The grid makes the editor from its column's parameters; a click writes ValueWhenPressed
    ''' into the cell.
    ''' </summary>
    Public Sub New(ByVal args As ButtonInputArguments)
        ' args.Image becomes the normal image and args.ImageHover the hover image, despite the
        ' field names; args must not be Nothing.
        _ImageDisabled = args.Image
        _ImagePressed = args.ImageHover
        _ValueWhenPressed = args.ValueWhenPressed
        AddHandler Click, AddressOf button_click
    End Sub

    Shared Sub New()
        LicenseManager.Validate(GetType(CellEditor_Button))
    End Sub

    Public Overrides Sub InitializeContext(ByVal cell As DevComponents.DotNetBar.SuperGrid.GridCell, ByVal style As DevComponents.DotNetBar.SuperGrid.Style.CellVisualStyle)
        MyBase.InitializeContext(cell, style)
        Me.Text = String.Empty
        SetDisplay()
        Me.ColorTable = eButtonColor.Flat
        Me.ColorScheme.CustomizeBackground = Drawing.Color.Transparent
    End Sub

    Private Sub button_click(sender As Object, e As EventArgs)
        EditorCell.Value = _ValueWhenPressed
    End Sub

    Private Sub SetDisplay()
        ' Nothing also equals "" in VB, so an unset cell hides the button; a non-String value
        ' makes DirectCast throw InvalidCastException.
        If (DirectCast(EditorCell.Value, String) = "") Then
            Me.Image = Nothing
            Me.HoverImage = Nothing
            Me.Visible = False
            Me.BackColor = Drawing.Color.Transparent
            Me.ForeColor = Drawing.Color.Transparent
        Else
            Me.Image = _ImageDisabled
            Me.HoverImage = _ImagePressed
            Me.Visible = True
        End If
    End Sub


End Class
End Namespace
