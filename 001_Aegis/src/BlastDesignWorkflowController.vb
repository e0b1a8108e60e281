''' <summary>
''' The blast design workflow of a workbook: its inputs step, then the break step and the
''' reflection step, each with its own controller.
''' </summary>
Public Class BlastDesignWorkflowController
    Inherits AbstractBaseController

    Public Sub New()
        Me.New(String.Empty, Nothing, Nothing, Nothing)
    End Sub

    Public Sub New(name As String, defineInputController As DefineInputsController, breakStepController As BreakStepController,
                   reflectionController As ReflectionViewController)
        Me.Name = name
        Me.DefineInputController = If(defineInputController, New DefineInputsController())
        Me.BreakStepController = If(breakStepController, New BreakStepController())
        Me.ReflectionController = If(reflectionController, New ReflectionViewController())
    End Sub

    Public ReadOnly Property DefineInputController As DefineInputsController
    Public ReadOnly Property BreakStepController As BreakStepController
    Public ReadOnly Property ReflectionController As ReflectionViewController

    Public Overrides ReadOnly Property IsEmpty As Boolean
        Get
            Return DefineInputController.IsEmpty AndAlso BreakStepController.IsEmpty AndAlso ReflectionController.IsEmpty
        End Get
    End Property

End Class
