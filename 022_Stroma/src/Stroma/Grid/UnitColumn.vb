Namespace Stroma.Grid
''' <summary>
''' A rounding column whose Double values are held in base units and shown in the unit of its
''' converter (see UnitSuperGrid.FormatValue).
''' </summary>
Friend Class UnitColumn
   Inherits Global.Stroma.Grid.Controls.RoundingColumn

   Public Sub New(ByVal caption As String)
      MyBase.New(caption, Nothing)
   End Sub

   Public Property UnitConverter As UUBase.Common.Math.Units.UnitConverter
End Class
End Namespace
