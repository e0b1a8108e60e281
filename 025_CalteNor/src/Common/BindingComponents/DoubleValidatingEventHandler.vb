' Returns True, meaning the text box's validation should be cancelled, when the text does not
' parse as a Double in the current culture; empty text is cancelled too.
Namespace Common.BindingComponents
<Global.System.ComponentModel.LicenseProvider(GetType(Global.CalteNor.My.Licensing.CustomLicenseProvider))> _
Public Class DoubleValidatingEventHandler
    Implements IDoubleValidatingEvent

    Shared Sub New()
        System.ComponentModel.LicenseManager.Validate(GetType(DoubleValidatingEventHandler))
    End Sub

    Public Function CancelValidatingEvent(ByVal user_value As String) As Boolean Implements IDoubleValidatingEvent.CancelValidatingEvent
        Dim isdouble As Double

        If Double.TryParse(user_value, isdouble) = False Then
            Return True
        Else
            Return False
        End If

    End Function
End Class
End Namespace
