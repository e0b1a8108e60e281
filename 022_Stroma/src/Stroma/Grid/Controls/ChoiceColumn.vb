Imports DevComponents.DotNetBar.SuperGrid

Namespace Stroma.Grid.Controls
''' <summary>
''' A column whose cells take one of the given choices: each choice is the text shown and the value
''' it stands for.
''' </summary>
Friend Class ChoiceColumn
   Inherits GridColumn

   Public Sub New(ByVal caption As String, ByVal menuItems As System.Tuple(Of String, Object)())
      MyBase.New(caption)
      EditorType = GetType(ChoiceEditControl)
      EditorParams = New Object() {menuItems}
   End Sub
End Class

''' <summary>
''' The drop-down editor of a ChoiceColumn: it lists the texts of the choices and gives the value of
''' the chosen one. A cell shows the text of the choice that holds its value.
''' </summary>
Friend Class ChoiceEditControl
   Inherits GridComboBoxExEditControl

   Private ReadOnly mChoices As System.Tuple(Of String, Object)()

   Public Sub New(ByVal choices As System.Tuple(Of String, Object)())
      mChoices = choices
      DropDownStyle = ComboBoxStyle.DropDownList
      For Each choice As System.Tuple(Of String, Object) In choices
         Items.Add(choice.Item1)
      Next
   End Sub

   Private Function IndexOf(ByVal value As Object) As Integer
      Return Array.FindIndex(mChoices, Function(c) Object.Equals(c.Item2, value))
   End Function

   Public Overrides Property EditorValue As Object
      Get
         If SelectedIndex < 0 Then Return Nothing
         Return mChoices(SelectedIndex).Item2
      End Get
      Set(ByVal value As Object)
         SelectedIndex = IndexOf(value)
      End Set
   End Property

   Public Overrides ReadOnly Property EditorFormattedValue As String
      Get
         Dim value As Object = If(EditorCell Is Nothing, Nothing, EditorCell.Value)
         Dim index As Integer = IndexOf(value)
         Return If(index < 0, Convert.ToString(value), mChoices(index).Item1)
      End Get
   End Property
End Class
End Namespace
