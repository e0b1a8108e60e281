''' <summary>
''' Bundles a delegate with a priming point list, a parent control, a value of type T and a prompt
''' flag, so ICommandExecutor.Execute can later run the delegate with those stored arguments.
''' </summary>
Public Class PrimingPointGridAction(Of T)
    Implements ICommandExecutor
    Public ReadOnly Property NewValue As T
    Public ReadOnly Property PrimingPoints As List(Of UUBase.Common.Core.PrimingPoint)
    Public ReadOnly Property ParentControl As Control
    Public ReadOnly Property ShowPrompt As Boolean
    Public ReadOnly Property ActionToExecute As ActionDelegate

    Public Sub New(actionToExecute As ActionDelegate, primingPoints As List(Of UUBase.Common.Core.PrimingPoint), parent As Control, newValue As T, showKeepPrompt As Boolean)
        Me.PrimingPoints = primingPoints
        Me.ParentControl = parent
        ' The showKeepPrompt argument is stored here and reaches the delegate as showPrompt.
        Me.ShowPrompt = showKeepPrompt
        Me.ActionToExecute = actionToExecute
        Me.NewValue = newValue
    End Sub
    Public Sub Execute() Implements ICommandExecutor.Execute
        ' With no delegate, Execute does nothing instead of failing.
        If ActionToExecute IsNot Nothing Then
            ActionToExecute.Invoke(Me.PrimingPoints, NewValue, ParentControl, ShowPrompt)
        End If
    End Sub
    ''' <summary>
    ''' Execute fills these parameters from the properties, in this order.
    ''' </summary>
    Delegate Sub ActionDelegate(pps As List(Of UUBase.Common.Core.PrimingPoint), newValue As T, parent As Control, showPrompt As Boolean)
End Class
