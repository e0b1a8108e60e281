''' <summary>
''' Hands the global settings to the base constructor, then initializes components; its Load handler
''' is empty.
''' </summary>
Public Class UnitConversionTest

    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
    End Sub

    Private Sub UnitConversionTest_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

End Class
