' Event data types grouped in one file: a SaveProject flag, a plain message, and a retry type that
' extends the SaveProject flag with a Windows Forms DialogResult.
Namespace Licensing.EventArguments
    Public Class SaveProjectEventArgs
        Inherits EventArgs

#Region "Accessors"
        Public Property SaveProject As Boolean

#End Region

        ''' <summary>
        ''' Leaves SaveProject False. VulcanLicenseRetryEventArgs declares no constructor, so its
        ''' implicit one calls this one.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(saveProject As Boolean)
            Me.SaveProject = saveProject
        End Sub
    End Class

    Public Class SimpleMessageEventArgs
        Inherits EventArgs

#Region "Accessors"
        Public Property Message As String

#End Region

        Public Sub New(message As String)
            Me.Message = message
        End Sub
    End Class


    Public Class VulcanLicenseRetryEventArgs
        Inherits SaveProjectEventArgs

#Region "Accessors"
        Public Property Result As System.Windows.Forms.DialogResult
#End Region
    End Class
End Namespace
