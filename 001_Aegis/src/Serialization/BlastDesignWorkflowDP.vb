' Packages a blast design workflow controller and restores it, made up of the packages for its
' three steps: define inputs, break and reflection. Each step's own package class packages and
' restores that step. The creator, creation date and removal date inherited from
' AbstractMetaDataDP are copied in both directions. A Nothing input gives Nothing both ways.
Imports Aegis.Serialization.BlastDesignStepDPs
Namespace Serialization
Public Class BlastDesignWorkflowDP : Inherits AbstractMetaDataDP
    Property Name As String
    Property DefineInputsStep As DefineInputsStepDP
    Property BreakStep As BreakStepDP
    Property ReflectionStep As ReflectionStepDP

    ''' <summary>
    ''' Each step controller goes to its step package as it is, so that step's GetDataPackage
    ''' decides what happens when a step controller is missing.
    ''' </summary>
    Public Shared Function GetDataPackage(ByVal sd As BlastDesignWorkflowController) As BlastDesignWorkflowDP
        If sd IsNot Nothing Then
            Return New BlastDesignWorkflowDP With {
                .Name = sd.Name,
                .DefineInputsStep = DefineInputsStepDP.GetDataPackage(sd.DefineInputController),
                .BreakStep = BreakStepDP.GetDataPackage(sd.BreakStepController),
                .ReflectionStep = ReflectionStepDP.GetDataPackage(sd.ReflectionController),
                .Creator = sd.Creator,
                .CreatedDate = sd.CreatedDate,
                .RemovedDate = sd.RemovedDate
            }
        End If
        Return Nothing
    End Function

    Public Shared Function LoadFromDataPackage(ByVal dp As BlastDesignWorkflowDP) As BlastDesignWorkflowController
        If dp IsNot Nothing Then
            ' The steps are rebuilt before the controller because its constructor takes them; the
            ' metadata is set afterwards by the object initializer.
            Return New BlastDesignWorkflowController(dp.Name,
                                                     DefineInputsStepDP.LoadFromDataPackage(dp.DefineInputsStep),
                                                     BreakStepDP.LoadFromDataPackage(dp.BreakStep),
                                                     ReflectionStepDP.LoadFromDataPackage(dp.ReflectionStep)) With {
                                                         .Creator = dp.Creator,
                                                         .CreatedDate = dp.CreatedDate,
                                                         .RemovedDate = dp.RemovedDate
                                                        }
        End If
        Return Nothing
    End Function

    Public Shared Function GetAcceptableTypeNames() As String()
        ' Name gives the plain class name without its namespace, unlike the Type.ToString used by
        ' the other packages.
        Return {GetType(BlastDesignWorkflowDP).Name}
    End Function
End Class
End Namespace
