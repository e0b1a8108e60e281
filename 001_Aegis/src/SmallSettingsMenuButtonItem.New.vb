Partial Public Class SmallSettingsMenuButtonItem

    ''' <summary>The settings menu with its items (InitializeComponent creates them; the properties read them).</summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
