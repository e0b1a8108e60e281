Imports DevComponents.DotNetBar.Controls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CellDoubleInput
    Inherits System.Windows.Forms.UserControl

    'Die Komponente überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Erforderlich für den Windows Form-Designer
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        tbxValue = New TextBoxX()
        SuspendLayout()
        ' 
        ' tbxValue
        ' 
        tbxValue.Border.Class = "TextBoxBorder"
        tbxValue.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        tbxValue.Dock = DockStyle.Fill
        tbxValue.Location = New Point(0, 0)
        tbxValue.MaxLength = 20
        tbxValue.MinimumSize = New Size(0, 16)
        tbxValue.Name = "tbxValue"
        tbxValue.Size = New Size(195, 20)
        tbxValue.TabIndex = 4
        ' 
        ' CellDoubleInput
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(tbxValue)
        Name = "CellDoubleInput"
        Size = New Size(195, 20)
        ResumeLayout(False)
    End Sub
    Protected WithEvents tbxValue As TextBoxX
End Class
