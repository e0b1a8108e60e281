''' <summary>
''' The splash shown while the start loads the main form and the database (ad.Main): the
''' program's image and a line telling what is being loaded.
''' </summary>
Public Class SplashScreenForm5

    Public Sub New()
        InitializeComponent()
        LogoPictureBox.Image = My.Resources.AEGIS_full
    End Sub

    ''' <summary>The line under the image; set while the form is shown, it is painted at once.</summary>
    Public Property StatusMessage As String
        Get
            Return StatusLabel.Text
        End Get
        Set(value As String)
            StatusLabel.Text = value
            StatusLabel.Refresh()
        End Set
    End Property

End Class
