' Carries the result of a finished grid cell edit: the new value, the row item and the data member
' name, all fixed at construction. Cancel is the only member a receiver can change, so a handler
' can mark the edit as refused.
Imports System.ComponentModel

Namespace Stroma.Grid
Public Class AfterEditEventArgs
   Inherits EventArgs

   Public Sub New(ByVal value As Object, ByVal item As Object, ByVal dataItem As String)
      mValue = value
      mItem = item
      mDataItem = dataItem
   End Sub

   Public ReadOnly Property Value() As Object
      Get
         Return mValue
      End Get
   End Property
   Private mValue As Object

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

   ''' <summary>
   ''' Starts False, so the edit stands unless some receiver sets it.
   ''' </summary>
   Public Property Cancel() As Boolean
      Get
         Return mCancel
      End Get
      Set(ByVal Value As Boolean)
         mCancel = Value
      End Set
   End Property
   Private mCancel As Boolean
End Class
End Namespace
