''' <summary>
''' Controls and layout live in the Designer partial; edit them there.
''' </summary>
Public Class UnitConversionTest

    Private Sub UnitConversionTest_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

End Class
