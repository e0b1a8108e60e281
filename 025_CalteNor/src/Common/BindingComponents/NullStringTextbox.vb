Imports System.ComponentModel

Namespace Common.BindingComponents
Public Class NullStringTextbox

    Private m_AllowNullStrings As Boolean

    Public Property AllowNullStrings() As Boolean
        Get
            Return m_AllowNullStrings
        End Get
        Set(ByVal value As Boolean)
            m_AllowNullStrings = value
        End Set
    End Property

    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        'Called each time the user attempts to leave the object
        'Make sure current data is valid
        If AllowNullStrings Then
            'Allow other events to occur
            MyBase.OnValidating(e)
            Exit Sub
        Else
            If Not String.IsNullOrEmpty(Me.Text) Then
                'Allow other events to occur
                MyBase.OnValidating(e)
                Exit Sub
            End If
        End If

        'Do not allow user to leave the control
        ResetTextBox()

        e.Cancel = True
    End Sub

End Class
End Namespace
