' Describes a grid cell edit about to begin: the row item, the data member name and the current
' value, all read-only after construction. A writable Cancel flag, starting False, lets receivers
' refuse the edit.
Imports System.ComponentModel

Namespace Stroma.Grid
Public Class BeforeEditEventArgs
   Inherits EventArgs

   ''' <summary>
   ''' Parameters are in a different order from AfterEditEventArgs, where value comes first.
   ''' Swapping item and value still compiles because both are Object.
   ''' </summary>
   Public Sub New(ByVal item As Object, ByVal dataItem As String, ByVal value As Object)
      mItem = item
      mDataItem = dataItem
      mValue = value
   End Sub

   Public ReadOnly Property Item() As Object
      Get
         Return mItem
      End Get
   End Property
   Private mItem As Object

   Public ReadOnly Property DataItem() As String
      Get
         Return mDataItem
      End Get
   End Property
   Private mDataItem As String

   Public Property Cancel() As Boolean
      Get
         Return mCancel
      End Get
      Set(ByVal Value As Boolean)
         mCancel = Value
      End Set
   End Property
   Private mCancel As Boolean

   Public ReadOnly Property Value() As Object
      Get
         Return mValue
      End Get
   End Property
   Dim mValue As Object
End Class
End Namespace
