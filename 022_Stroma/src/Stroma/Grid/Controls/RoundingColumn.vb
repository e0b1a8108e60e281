Imports DevComponents.DotNetBar.SuperGrid

Namespace Stroma.Grid.Controls
''' <summary>
''' A column of Double values that the grid shows through its rounding provider (see
''' LicensedSuperGrid.FormatValue). A cell with no value shows the column's NaN text.
''' </summary>
Friend Class RoundingColumn
   Inherits GridColumn

   Private mNaNText As String

   Public Sub New(ByVal caption As String, ByVal rounding As UUBase.Common.Math.Rounding)
      MyBase.New(caption)
      RoundingProvider = rounding
   End Sub

   Public Property RoundingProvider As UUBase.Common.Math.Rounding

   Public Sub SetNaNText(ByVal text As String)
      mNaNText = text
   End Sub

   Public Function GetNullValue() As String
      Return mNaNText
   End Function
End Class
End Namespace
