''' <summary>
''' Turns an error code from AddPlaneToProjectCommand into a message from the UI_Strings resources.
''' ErrorCodeType names the enum this formatter handles, and GetErrorString maps each code of that
''' enum to its resource string. Any code that is not a defined member of the enum gets the generic
''' unknown-error string.
''' </summary>
Public Class AddPlaneToProjectErrorMessageFormatter
    Implements UUBase.Commands.IErrorCodeMessageFormatter

    Public ReadOnly Property ErrorCodeType As Type Implements UUBase.Commands.IErrorCodeMessageFormatter.ErrorCodeType
        Get
            Return GetType(AddPlaneToProjectCommand.Errors)
        End Get
    End Property

    Public Function GetErrorString(ByVal errorCode As [Enum]) As String Implements UUBase.Commands.IErrorCodeMessageFormatter.GetErrorString
        Dim msg As String
        ' The enum type is written out here rather than read from ErrorCodeType, so the two must
        ' be changed together. Enum.IsDefined throws when errorCode is Nothing or belongs to
        ' another enum type, so only values of this enum that have no member, such as a cast
        ' integer no member uses, reach the Else branch.
        If System.Enum.IsDefined(GetType(AddPlaneToProjectCommand.Errors), errorCode) Then
            Dim my_error_code = CType(errorCode, AddPlaneToProjectCommand.Errors)
            Select Case my_error_code
                Case AddPlaneToProjectCommand.Errors.NullProject
                    msg = My.Resources.UI_Strings.str_Cannot_add_the_plane_to_null_project
                Case AddPlaneToProjectCommand.Errors.NullCADPlanes
                    msg = My.Resources.UI_Strings.str_Cannot_add_the_plane_there_is_problem
                Case AddPlaneToProjectCommand.Errors.PlaneAlreadyInProject
                    msg = My.Resources.UI_Strings.str_Cannot_add_the_plane_to_the_project_the
                Case AddPlaneToProjectCommand.Errors.PlaneNotInProject
                    msg = My.Resources.UI_Strings.str_Cannot_undo_the_action_the_plane_is_not
                ' None is not a failure, so it yields an empty string rather than the
                ' unknown-error text.
                Case AddPlaneToProjectCommand.Errors.None
                    msg = String.Empty
                Case Else
                    msg = My.Resources.UI_Strings.str_An_unknown_error_has_occurred_adding
            End Select
        Else
            msg = My.Resources.UI_Strings.str_An_unknown_error_has_occurred_adding
        End If
        Return msg
    End Function
End Class
