''' <summary>
''' A project-tree node for the comments of an attached object. For a Scenario, deleting the node
''' clears the scenario's Comments text after an optional Yes/No prompt, and the node reads as
''' enabled only while that scenario is its project's active one. Deletion is offered only when
''' global settings exist and are not in read-only mode.
''' </summary>
Public Class CommentsNode
     Inherits ProjectTree.NodeClass.CommentsTreeNode


     ''' <summary>
     ''' Held untyped, and each member tests for Scenario at run time, so any other object gives a
     ''' node that reads as disabled and that Delete leaves untouched.
     ''' </summary>
     Dim _attached_object
     Dim _global_settings As GlobalSettings

     Public Sub New(attachedObject As Object, globalSettings As GlobalSettings)
        _attached_object = attachedObject
        _global_settings = globalSettings
     End Sub

     Public Overrides ReadOnly Property AllowDelete As Boolean
        Get
           Return (_global_settings IsNot Nothing) AndAlso (Not _global_settings.ReadOnlyMode)
        End Get
     End Property



     ''' <summary>
     ''' The parameterless overload always asks for confirmation first.
     ''' </summary>
     Public Overrides Sub Delete()
        Delete(True)
     End Sub

     ''' <summary>
     ''' Only a Scenario attachment is acted on; for any other object the method returns without
     ''' changing anything.
     ''' </summary>
     Public Overrides Sub Delete(confirm_delete As Boolean)
        Dim what As String

        If TypeOf (_attached_object) Is Scenario Then
           what = My.Resources.UI_Strings.str_Scenario
           ' Answering No keeps the comments, and Button2 makes No the default answer.
           If confirm_delete AndAlso MessageBox.Show(String.Format(My.Resources.UI_Strings.str_Are_you_sure_you_want_to_delete_the16, what), My.Resources.UI_Strings.str_Aegis_Delete_Active_Scenario, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.No Then
              Return
           End If
           DirectCast(_attached_object, Scenario).Comments = String.Empty
        End If

     End Sub
	Public Overrides ReadOnly Property Enabled As Boolean
		Get
           If TypeOf (_attached_object) Is Scenario Then
              Dim s As Scenario = DirectCast(_attached_object, Scenario)
              ' Only the project's active scenario shows as enabled.
              Return s Is s.Project.ActiveScenario
           End If
           Return False
        End Get
	End Property

	Public ReadOnly Property AttachedObject As Object
		Get
           Return _attached_object
        End Get
	End Property

	Public Overrides ReadOnly Property ReferenceObject As Object
		Get
           Return _attached_object
        End Get
	End Property

End Class
