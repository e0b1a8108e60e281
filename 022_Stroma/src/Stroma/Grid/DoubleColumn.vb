Namespace Stroma.Grid
''' <summary>
''' A unit column that shows and edits its cells itself, through its UnitEditControl: values held
''' in base units are typed and shown in the converter's unit, or in base units while
''' DisplayBaseUnits is set. The header can carry the unit.
''' </summary>
Friend Class DoubleColumn
   Inherits UnitColumn

   Private mCaption As String
   Private mDisplayUnitsInHeader As Boolean
   Private mDisplayBaseUnits As Boolean

   Public Sub New(ByVal caption As String)
      MyBase.New(caption)
      mCaption = caption
      EditorType = GetType(UnitEditControl)
   End Sub

   ''' <summary>Text that stands for no value: a cell holding it shows empty.</summary>
   Public Property IgnoreText As String

   ''' <summary>Whether a zero shows as 0 (True) or as an empty cell.</summary>
   Public Property ShowZeroValue As Boolean

   ''' <summary>Whether editable cells are rounded too; cells that can't be edited always are.</summary>
   Public Property RoundWhenCellEditable As Boolean

   Public Property DisplayUnitsInHeader As Boolean
      Get
         Return mDisplayUnitsInHeader
      End Get
      Set(ByVal value As Boolean)
         mDisplayUnitsInHeader = value
         UpdateHeaderText()
      End Set
   End Property

   Public Property DisplayBaseUnits As Boolean
      Get
         Return mDisplayBaseUnits
      End Get
      Set(ByVal value As Boolean)
         mDisplayBaseUnits = value
         UpdateHeaderText()
      End Set
   End Property

   Private Sub UpdateHeaderText()
      If mDisplayUnitsInHeader AndAlso UnitConverter IsNot Nothing Then
         HeaderText = String.Format("{0} [{1}]", mCaption, If(mDisplayBaseUnits, UnitConverter.BaseUnit, UnitConverter.TargetUnit))
      Else
         HeaderText = mCaption
      End If
   End Sub
End Class
End Namespace
